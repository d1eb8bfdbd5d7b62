' Adds lines to the purchase grid from two sources, a supplier's pending order lines and an XML
' model file, and handles the discount boxes and a few buttons. Both loaders take a row from
' NuevoRenglon, fill its code, quantity, unit, description, cost and tax percentages, call
' Calculos for that row, then call Totales once after the loop. The discount boxes save their
' value on entry in DesctoAnterior2 and DesctoAnterior3, so CambiaCostos runs on exit only after a
' real change. Loading an order also sets strTipo and strEnlace and writes each order line's ID
' into an ID column created on demand.
Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Public Enum famCompras
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Costo As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure

#Region "Variables"

#End Region

#Region "Funciones varias"
    Private Function QuitaRaros(ByVal Cadena As String) As String
        Dim Letra, NuevaCadena As String
        ' Builds a copy with every apostrophe turned into a space, then keeps the text only up to
        ' and including the first "KG"; with no "KG" the result is empty. Example: "VID'RIO 20KG
        ' X" becomes "VID RIO 20KG X", InStr finds K at 11, and Mid(1, 12) gives "VID RIO 20KG".
        NuevaCadena = ""
        For i = 1 To Len(Cadena)
            Letra = Mid(Cadena, i, 1)
            If Letra = "'" Then Letra = " "
            NuevaCadena = NuevaCadena & Letra
        Next
        QuitaRaros = Trim(NuevaCadena)
        ' InStr returns 0 when absent, which VB reads as False; any position found counts as True.
        If InStr(QuitaRaros, "KG") Then
            QuitaRaros = Mid(QuitaRaros, 1, InStr(QuitaRaros, "KG") + 1)
            QuitaRaros = Trim(QuitaRaros)
        Else
            QuitaRaros = ""
        End If
    End Function

#End Region

#Region "funciones de Clase"
    ''' <summary>
    ''' Enter-style advance runs from the second discount to the third, then on to the reference
    ''' box.
    ''' </summary>
    Private Sub txtDescto2_Avanza() Handles txtDescto2.Avanza
        txtDescto3.Enfoca()
    End Sub

    Private Sub txtDescto3_Avanza() Handles txtDescto3.Avanza
        txtReferencia.Enfoca()
    End Sub

    Private Sub txtDescto2_txtGotFocus() Handles txtDescto2.txtGotFocus
        ' Saves the value on entry so the lost-focus handler can tell whether the user actually
        ' changed it.
        DesctoAnterior2 = txtDescto2.Valor
    End Sub

    Private Sub txtDescto3_txtGotFocus() Handles txtDescto3.txtGotFocus
        DesctoAnterior3 = txtDescto3.Valor
    End Sub

    Private Sub txtDescto2_txtLostFocus() Handles txtDescto2.txtLostFocus
        ' Costs are recalculated only on a real change; leaving the box untouched skips
        ' CambiaCostos.
        If txtDescto2.Valor <> DesctoAnterior2 Then
            CambiaCostos(True)
        End If
    End Sub

    Private Sub txtDescto3_txtLostFocus() Handles txtDescto3.txtLostFocus
        If txtDescto3.Valor <> DesctoAnterior3 Then
            CambiaCostos(True)
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub btnExtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtras.Click
        ' Opens the extras window without blocking, passing this document's serie, folio and ID
        ' with type "COMP".
        Dim FORMA As New clsFacturas.frmExtras
        FORMA.Serie = txtSerie.Texto
        FORMA.Folio = txtFolio.Texto
        FORMA.IDDocto = ID
        FORMA.Tipo = "COMP"
        FORMA.Show()
    End Sub

    Private Sub lblAfectoCxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAfectoCxP.Click
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Con.Conexion(Cnn)
        Dim Sql As String
        Sql = "Select * from cxc where cabeza=1 and "
    End Sub


    Private Sub txtDiasCredito_Load(sender As Object, e As EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtDoctoReferencia_Load(sender As Object, e As EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    ''' <summary>
    ''' Brings the pending lines of a supplier's purchase order, as frmCompra does; each line keeps
    ''' the order line's ID so the save adds its quantity to ENLAZADOS.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' A blank supplier name means no valid supplier was chosen, so no order can be listed.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un Proveedor valido.", "", True, False, True)
            txtProveedor.Focus()
            Exit Sub
        End If

        Dim frmT As New frmReferenciasCompras
        Dim cFunciones As New clsConexiones.clsConexiones
        frmT.Proveedor = txtProveedor.Texto
        frmT.txtNombreProveedor.Texto = txtNombreProveedor.Texto
        frmT.ShowDialog()
        ' Closing the picker without confirming leaves the grid and the reference untouched.
        If frmT.Ok = False Then Exit Sub

        Dim cnn2 As New SqlClient.SqlConnection
        If cFunciones.Conexion(cnn2) = False Then Exit Sub
        txtDoctoReferencia.Texto = frmT.Serie & "-" & frmT.Folio
        strTipo = "O"
        strEnlace = frmT.strEnlace
        ' Brings only the still-pending quantity of each line: ordered 10 with 4 already linked
        ' gives 6, and fully linked lines are filtered out. Text keys have apostrophes doubled;
        ' the folio goes through Val as a number.
        Dim dtDatos As DataTable = cFunciones.LeerSQL("SELECT ORDENES_PART.ID, ORDENES_PART.CODIGO, ORDENES_PART.CANTIDAD - ORDENES_PART.ENLAZADOS AS CANTIDAD, ORDENES_PART.COSTO, ORDENES_PART.DESCUENTO_PORC, ORDENES_PART.IVA_PORC, ORDENES_PART.IEPS_PORC, INVENTARIO.UMEDIDA, INVENTARIO.DESCRIPCION FROM ORDENES_CAB INNER JOIN ORDENES_PART ON ORDENES_CAB.ID = ORDENES_PART.IDDOCTO INNER JOIN INVENTARIO ON ORDENES_PART.CODIGO = INVENTARIO.CODIGO WHERE ORDENES_CAB.DOCUMENTO='" & Replace(frmT.Documento, "'", "''") & "' AND ORDENES_CAB.FOLIO=" & Val(frmT.Folio) & " AND ORDENES_CAB.SERIE='" & Replace(frmT.Serie, "'", "''") & "' AND ORDENES_PART.ENLAZADOS<ORDENES_PART.CANTIDAD", cnn2)
        cnn2.Close()

        ' The ID column is created once, so loading a second order reuses it instead of adding a
        ' duplicate.
        If Grid.Columns("ID") Is Nothing Then Grid.Columns.Add("ID", "ID")
        ' Lines are added after any existing coded rows; nothing already in the grid is cleared.
        For Each Rn As DataRow In dtDatos.Rows
            Dim Fila As Integer = NuevoRenglon()
            Grid(Grid.Columns("TIPO").Index, Fila).Value = "P"
            Grid(Grid.Columns("CODIGO").Index, Fila).Value = Rn("CODIGO")
            Grid(Grid.Columns("CANTIDAD").Index, Fila).Value = Rn("CANTIDAD")
            Grid(Grid.Columns("UMED").Index, Fila).Value = Rn("UMEDIDA")
            Grid(Grid.Columns("DESCRIPCION").Index, Fila).Value = Rn("DESCRIPCION")
            Grid(Grid.Columns("COSTO").Index, Fila).Value = Rn("COSTO")
            Grid(Grid.Columns("%DESCTO").Index, Fila).Value = Rn("DESCUENTO_PORC")
            Grid(Grid.Columns("%IVA").Index, Fila).Value = Rn("IVA_PORC")
            Grid(Grid.Columns("%IEPS").Index, Fila).Value = Rn("IEPS_PORC")
            Grid(Grid.Columns("ID").Index, Fila).Value = Rn("ID")
            Calculos(Fila)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Loads a model file (*.modcv: CODIGO, CANTIDAD and COSTO_PRECIO, the price with IVA) as
    ''' frmCompra's import does: codes not in INVENTARIO are skipped, the cost is the price less IVA.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim Dlg_Abrir As New OpenFileDialog
        Dlg_Abrir.Filter = "Archivos Modelo (*.modcv)|*.modcv"
        Dlg_Abrir.CheckFileExists = True
        Dlg_Abrir.Title = "Selección del archivo a importar"
        Dlg_Abrir.ShowDialog()
        ' ShowDialog's result is not checked; a cancelled dialog leaves FileName empty, which ends
        ' the import here.
        If Dlg_Abrir.FileName = "" Then Exit Sub

        Dim dts As New DataSet
        dts.ReadXml(Dlg_Abrir.FileName)
        For Each dRow As DataRow In dts.Tables(0).Rows
            ' Appending "" turns a DBNull code into an empty string before the lookup.
            Dim Datos As DataRow = BuscaDatos(dRow("CODIGO") & "", 0)
            ' Codes without inventory data or a description are skipped silently.
            If Datos Is Nothing OrElse Datos("DESCRIPCION") Is DBNull.Value Then Continue For
            Dim Fila As Integer = NuevoRenglon()
            Grid(Grid.Columns("TIPO").Index, Fila).Value = "P"
            Grid(Grid.Columns("CODIGO").Index, Fila).Value = dRow("CODIGO")
            Grid(Grid.Columns("CANTIDAD").Index, Fila).Value = dRow("CANTIDAD")
            Grid(Grid.Columns("UMED").Index, Fila).Value = Datos("UMEDIDA")
            Grid(Grid.Columns("DESCRIPCION").Index, Fila).Value = Datos("DESCRIPCION")
            ' Removes IVA from the file's price: a price of 116 with P_IVA 16 gives 116 / 1.16 =
            ' 100.
            Grid(Grid.Columns("COSTO").Index, Fila).Value = Val(dRow("COSTO_PRECIO")) / (1 + Val(Datos("P_IVA")) / 100)
            Grid(Grid.Columns("%DESCTO").Index, Fila).Value = 0
            Grid(Grid.Columns("%IVA").Index, Fila).Value = Datos("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, Fila).Value = Datos("P_IEPS")
            Calculos(Fila)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' The first row with no code, or a new one before the grid's empty last row; a piece line, without glass
    ''' measures (the save stores ALTO, ANCHO and MTS as they are).
    ''' </summary>
    Private Function NuevoRenglon() As Integer
        Dim Fila As Integer = -1
        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Len of Value & "" treats Nothing or DBNull as empty, so a blank row is reused; the
            ' grid's placeholder row is never taken.
            If Not Grid.Rows(i).IsNewRow AndAlso Len(Grid(Grid.Columns("CODIGO").Index, i).Value & "") = 0 Then Fila = i : Exit For
        Next
        ' Rows.Add returns the index of the row it created, which is placed before the empty new
        ' row.
        If Fila < 0 Then Fila = Grid.Rows.Add()
        ' Measures are reset even on a reused row, so leftovers from an earlier entry do not
        ' remain.
        Grid(Grid.Columns("ALTO").Index, Fila).Value = 0
        Grid(Grid.Columns("ANCHO").Index, Fila).Value = 0
        Grid(Grid.Columns("MTS").Index, Fila).Value = 0
        Return Fila
    End Function

#End Region
End Class
