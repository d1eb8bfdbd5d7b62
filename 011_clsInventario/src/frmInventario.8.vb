' Event handlers for an inventory form that edit records tied to the current product: kit
' components, presentations, lots, the product image, and prices copied to similar products.
' Handlers that touch the database each create their own SqlConnection, open it through
' clsConexiones, run one or two statements and close it. The code in txtCodigo links the rows, as
' CODIGOPADRE in KITTS and as CODIGO in PRESENTACIONES, LOTES and INVENTARIO. Grids are changed
' locally after the write succeeds, and the child dialogs frmArmadoKitts and frmTallas are acted
' on only when they return with Ok set.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports clsReportesInve

Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Private Structure rRenglones
        Dim Renglon1 As String
        Dim Renglon2 As String
        Dim Renglon3 As String
        Dim Renglon4 As String
    End Structure

#End Region

    Private Sub btnCascada_Click(sender As System.Object, e As System.EventArgs) Handles btnCascada.Click

        ' An empty group key ends the handler before any prompt or update.
        If txtTxt1.Texto = "" Then Exit Sub

        ' DefaultButton2 makes No the default, so pressing Enter cancels this bulk change.
        If MsgBox("El siguiente es un proceso delicado." & vbCrLf & "¿Deseas igualar los productos similares con los precios de este código?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2) = vbNo Then Exit Sub

        Dim obj As New clsConexiones.clsConexiones

        Dim Conexion As New SqlConnection
        Dim sSQL As String
        obj.Conexion(Conexion)
        ' Writes the eight prices and both costs shown on this form into every INVENTARIO row
        ' whose TXTLIBRE1 equals txtTxt1. Numbers are concatenated from .Valor, while the text key
        ' has its quotes doubled, so O'Neil becomes O''Neil.
        sSQL = "UPDATE INVENTARIO SET PRECIO1=" & txtPrecio1.Valor & ",PRECIO2=" & txtPrecio2.Valor & ",PRECIO3=" & txtPrecio3.Valor & ",PRECIO4=" & txtPrecio4.Valor & ",PRECIO5=" & txtPrecio5.Valor & ",PRECIO6=" & txtPrecio6.Valor & ",PRECIO7=" & txtPrecio7.Valor & ",PRECIO8=" & txtPrecio8.Valor & ",COSTO_PROM=" & txtCtoProm.Valor & ",CTO_PIVOTE=" & txtCtoPivote.Valor & " WHERE TXTLIBRE1='" & Replace(txtTxt1.Texto, "'", "''") & "'"
        obj.EjecutaSQL(sSQL, Conexion)
        Conexion.Close()
        MsgBox("Actualización de precios [Productos similares] realizada con éxito.")
    End Sub

    ''' <summary>
    ''' The dialog gets the parent code and description. Only on Ok is a grid row added and the
    ''' KITTS row inserted, keyed by the component code and this form's code as CODIGOPADRE.
    ''' </summary>
    Private Sub btnKitt_Click(sender As System.Object, e As System.EventArgs) Handles btnKittAdd.Click
        Dim frm As New frmArmadoKitts
        frm.CodigoPadre = txtCodigo.Texto
        frm.DescripcionPadre = txtDescripcion.Texto
        frm.ShowDialog()

        If frm.Ok Then
            gridKitt.Rows.Add()
            Dim i As Integer = gridKitt.Rows.Count - 1
            gridKitt.Item("CODIGO", i).Value = frm.Codigo
            gridKitt.Item("DESCRIPCION", i).Value = frm.Descripcion
            gridKitt.Item("CANTIDAD", i).Value = frm.Cantidad

            ' Grabar el detalle...
            Dim obj As New clsConexiones.clsConexiones
            Dim Conexion As New SqlConnection
            obj.Conexion(Conexion)

            obj.EjecutaSQL("INSERT INTO KITTS (CODIGO, CANTIDAD, CODIGOPADRE)  VALUES ('" _
                           & Replace(frm.Codigo, "'", "''") _
                           & "'," & frm.Cantidad _
                           & ",'" & Replace(txtCodigo.Texto, "'", "''") _
                           & "')", Conexion)
            Conexion.Close()

        End If

    End Sub

    ''' <summary>
    ''' A Nothing CurrentRow throws inside the Try, and the error is shown to the user.
    ''' </summary>
    Private Sub btnKittDel_Click(sender As System.Object, e As System.EventArgs) Handles btnKittDel.Click
        Try
            If gridKitt.CurrentRow.Index < 0 Then Exit Sub
            Dim sCodigo As String = gridKitt.Item("CODIGO", gridKitt.CurrentRow.Index).Value
            Dim Descripcion As String = gridKitt.Item("DESCRIPCION", gridKitt.CurrentRow.Index).Value

            If MsgBox("¿Deseas eliminar el codigo " & sCodigo & vbCrLf & Descripcion & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub

            Dim obj As New clsConexiones.clsConexiones
            Dim Conexion As New SqlConnection
            obj.Conexion(Conexion)
            Try
                obj.EjecutaSQL("DELETE FROM KITTS WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(sCodigo, "'", "''") & "'", Conexion)
            Finally
                Conexion.Close()
            End Try

            ' The grid row goes only after the database delete returned without error.
            gridKitt.Rows.Remove(gridKitt.CurrentRow)
        Catch ex As Exception
            MsgBox("No se pudo eliminar el componente: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Reopens frmArmadoKitts in edit mode, prefilled from the current row. A confirmed edit
    ''' changes only the stored quantity.
    ''' </summary>
    Private Sub gridKitt_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKitt.CellDoubleClick

        Try
            Dim cantidad As Double
            If gridKitt.CurrentRow.Index < 0 Then Exit Sub
            Dim sCodigo As String = gridKitt.Item("CODIGO", gridKitt.CurrentRow.Index).Value
            Dim Descripcion As String = gridKitt.Item("DESCRIPCION", gridKitt.CurrentRow.Index).Value
            cantidad = gridKitt.Item("CANTIDAD", gridKitt.CurrentRow.Index).Value

            Dim frm As New frmArmadoKitts
            frm.Editar = True
            frm.CodigoPadre = txtCodigo.Texto
            frm.DescripcionPadre = txtDescripcion.Texto
            frm.Codigo = sCodigo
            frm.Descripcion = Descripcion
            frm.Cantidad = cantidad

            frm.ShowDialog()

            If frm.Ok Then
                ' Actualizar....
                Dim obj As New clsConexiones.clsConexiones
                Dim Conexion As New SqlConnection
                obj.Conexion(Conexion)
                ' The WHERE uses the code read from the grid before the dialog, not frm.Codigo. A
                ' component changed in the dialog is therefore not written, and only CANTIDAD is
                ' updated.
                obj.EjecutaSQL("UPDATE KITTS SET CANTIDAD=" & frm.Cantidad & " WHERE CODIGOPADRE='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGO='" & Replace(sCodigo, "'", "''") & "'", Conexion)
                Conexion.Close()
                ' The grid cell is refreshed only after the UPDATE has run, so screen and table
                ' agree.
                gridKitt.Item("CANTIDAD", gridKitt.CurrentRow.Index).Value = frm.Cantidad
            End If

        Catch ex As Exception
            MsgBox("No se pudo actualizar la cantidad: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub txtTxt1_btnClick() Handles txtTxt1.btnClick
        Dim Archivo As New OpenFileDialog
        Dim sAppPath As String
        Archivo.Filter = "Archivo de imágen (*.png)|*.png"
        Archivo.Multiselect = False
        ' With CheckFileExists off, a typed name of a file that does not exist is also accepted.
        Archivo.CheckFileExists = False
        Archivo.Title = "Selección del archivo"
        sAppPath = AppPath() & "\Imagen"
        Archivo.InitialDirectory = sAppPath
        Archivo.ShowDialog()
        ' Cancelling leaves FileName empty, so txtTxt1 keeps its value.
        If Archivo.FileName <> "" Then
            Dim linea As String = Archivo.FileName
            linea = System.IO.Path.GetFileName(linea)
            ' Drops the last four characters, the ".png" extension. For example, "Camisa.png"
            ' gives "Camisa", the value later matched against TXTLIBRE1.
            linea = Mid(linea, 1, Len(linea) - 4)
            txtTxt1.Texto = linea
        End If
    End Sub

    Private Sub txtTxt1_Load(sender As System.Object, e As System.EventArgs) Handles txtTxt1.Load

    End Sub

    Private Sub btnImagen_Click(sender As System.Object, e As System.EventArgs) Handles btnImagen.Click
        Dim Archivo As New OpenFileDialog
        Archivo.Filter = "Gráficos de red portátiles (*.png)|*.png"
        Archivo.Multiselect = False
        Archivo.CheckFileExists = False
        Archivo.Title = "Selección del archivo"
        Archivo.ShowDialog()
        ' The existence check is needed here because the dialog itself does not require an
        ' existing file.
        If Archivo.FileName <> "" AndAlso IO.File.Exists(Archivo.FileName) Then

            Dim sNombre As String = Archivo.FileName
            Dim imgAnterior As Image = Img1.Image
            ' Image.FromFile keeps the file locked while the image lives. Copying into a new
            ' Bitmap and disposing the loaded image inside Using releases the file.
            Using imgArchivo As Image = Image.FromFile(sNombre)
                Img1.Image = New Bitmap(imgArchivo)
            End Using
            ' The old picture is disposed unless it is the same object shown by imgNot, which
            ' stays in use there.
            If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot imgNot.Image Then imgAnterior.Dispose()

            ' The raw file bytes are stored, not the re-encoded bitmap shown on screen.
            Dim im() As Byte = System.IO.File.ReadAllBytes(sNombre)
            ' Actualizar....
            Dim obj As New clsConexiones.clsConexiones
            Dim Conexion As New SqlConnection
            obj.Conexion(Conexion)

            ' Capturar la imagen.........
            Dim Mod1 As String = "UPDATE INVENTARIO" _
                    & " SET IMAGEN=@Imagen" _
                    & " WHERE CODIGO=@Codigo"

            Using cmd As New SqlCommand(Mod1, Conexion)

                cmd.Parameters.Add("@Imagen", SqlDbType.Image)
                cmd.Parameters("@Imagen").Value = im
                ' If() substitutes an empty string when Texto is Nothing, so the parameter always
                ' has a value.
                cmd.Parameters.AddWithValue("@Codigo", If(txtCodigo.Texto, ""))
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("No se pudo guardar la imagen: " & ex.Message, MsgBoxStyle.Exclamation)
                Finally
                    ' The connection is closed and disposed whether or not the update worked.
                    ' Errors are shown, not rethrown.
                    Conexion.Close()
                    Conexion.Dispose()
                End Try
            End Using

        End If
        Archivo = Nothing

    End Sub

    ''' <summary>
    ''' Parses a lot and an expiry month out of the description and records the whole current stock
    ''' as one lot. For example, "Jarabe L-12345 C-01/18" gives Li=8 and Lf=16-8=8. The lot is
    ''' "L-12345", keeping its prefix, and the expiry text is "01/18".
    ''' </summary>
    Private Sub btnLote_Click(sender As System.Object, e As System.EventArgs) Handles btnLote.Click
        Dim strdetalle As String = txtDescripcion.Texto

        ' Revisar que exista algo como L-1234567, C-01/18....
        If InStr(strdetalle, "L-") <= 0 Then Exit Sub
        Dim Li As Integer
        Li = InStr(strdetalle, "L-")
        ' This is the lot length, measured up to "C-". If "C-" is missing or comes before "L-",
        ' the length is not positive and the click ends without saving.
        Dim Lf As Integer = InStr(strdetalle, "C-") - Li
        If Lf <= 0 Then Exit Sub
        Dim lote As String = Trim(Mid(strdetalle, Li, Lf))
        Li = InStr(strdetalle, "C-") + 2
        Dim caducidad As String = Mid(strdetalle, Li)
        caducidad = "01/" & caducidad
        Dim dFecha As Date = caducidad
        Dim strCaducidad As String = dFecha.ToString("yyyyMMdd")
        Dim strHoy As String = Date.Now.ToString("yyyyMMdd")

        ' Grabar el movimiento....
        Dim obj As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection

        obj.Conexion(Conn)
        ' CANTIDAD and PENDIENTES both start at the current existence. FECHA is today's date as a
        ' yyyyMMdd string.
        obj.EjecutaSQL("INSERT INTO LOTES (CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES ('" _
              & Replace(txtCodigo.Texto, "'", "''") & "'," _
              & txtExistencia.Valor & ",'" _
              & Replace(lote, "'", "''") & "','" _
              & strCaducidad & "'," _
              & txtExistencia.Valor & ",'" _
              & strHoy & "')", Conn)

        ' Cargar el grid....
        Dim DtLotes As New DataTable
        ' Reuses the same open connection to reload the product's lots filtered by Codigo, soonest
        ' expiry first. Only then is the connection closed.
        DtLotes = obj.LeerSQL("SELECT FECHA, LOTE, CADUCIDAD, CANTIDAD, PENDIENTES FROM LOTES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' ORDER BY CADUCIDAD ASC", Conn)
        gridLotes.DataSource = DtLotes
        gridLotes.Refresh()
        gridLotes.Columns.Item("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridLotes.Columns.Item("CADUCIDAD").DefaultCellStyle.Format = "dd/MMM/yy"
        Conn.Close()

    End Sub

    ''' <summary>
    ''' A one-shot timer: it disables itself before focusing, so the description gets focus once per
    ''' start.
    ''' </summary>
    Private Sub tmrDes_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDes.Tick
        tmrDes.Enabled = False
        txtDescripcion.Enfoca()
    End Sub

    ''' <summary>
    ''' Passes code, description, first price, line and average cost to frmTallas. When that dialog
    ''' reports Ok, this form closes.
    ''' </summary>
    Private Sub btnTallas_Click(sender As System.Object, e As System.EventArgs) Handles btnTallas.Click
        Dim frm As New frmTallas
        frm.Codigo = txtCodigo.Texto
        frm.Descripcion = txtDescripcion.Texto
        frm.Precio = txtPrecio1.Valor
        frm.Linea = cboLinea.Text
        frm.Costo = txtCtoProm.Valor
        frm.ShowDialog()
        If frm.Ok Then Me.Close()
    End Sub

    Private Sub gridPresentaciones_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPresentaciones.CellContentClick

    End Sub

    ''' <summary>
    ''' Deletes the selected presentation. CODIGO is this product and CODIGOCOMP is the row's code.
    ''' As with kits, the grid row is removed only after the delete succeeds, and any error,
    ''' including a missing current row, is shown.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            If gridPresentaciones.CurrentRow.Index < 0 Then Exit Sub
            Dim sCodigo As String = gridPresentaciones.Item("CODIGO", gridPresentaciones.CurrentRow.Index).Value
            Dim Descripcion As String = gridPresentaciones.Item("DESCRIPCION", gridPresentaciones.CurrentRow.Index).Value

            If MsgBox("¿Deseas eliminar la presentación codigo " & sCodigo & vbCrLf & Descripcion & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub

            Dim obj As New clsConexiones.clsConexiones
            Dim Conexion As New SqlConnection
            obj.Conexion(Conexion)
            Try
                obj.EjecutaSQL("DELETE FROM PRESENTACIONES WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODIGOCOMP='" & Replace(sCodigo, "'", "''") & "'", Conexion)
            Finally
                Conexion.Close()
            End Try

            gridPresentaciones.Rows.Remove(gridPresentaciones.CurrentRow)
        Catch ex As Exception
            MsgBox("No se pudo eliminar la presentación: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub gridAlternos_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridAlternos.CellContentClick

    End Sub

    Private Sub chkKardex_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKardex.CheckedChanged
        ' Saves the checkbox to Conf.ini under DATOS/KARDEXINICIAL on every change, including
        ' changes made in code, since CheckedChanged fires for those too.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "KARDEXINICIAL", chkKardex.Checked)
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        ' Clicking the label toggles whether the next-code image is visible, and so whether it can
        ' be clicked.
        If imgNext.Visible Then
            imgNext.Visible = False
        Else
            imgNext.Visible = True
        End If
    End Sub

    Private Sub imgNext_Click(sender As System.Object, e As System.EventArgs) Handles imgNext.Click
        Dim obj As New clsConexiones.clsConexiones
        ' Fills the code box with the value from Siguiente for Inventario_Codigo. No connection is
        ' opened here.
        txtCodigo.Texto = obj.Siguiente(clsConexiones.clsConexiones.eSiguiente.Inventario_Codigo)

    End Sub

    Private Sub cboLinea_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLinea.SelectedIndexChanged

    End Sub

    Private Sub cboMarca_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboMarca.SelectedIndexChanged

    End Sub

    Private Sub cboUbicacion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboUbicacion.SelectedIndexChanged

    End Sub

    Private Sub Label38_Click(sender As System.Object, e As System.EventArgs) Handles Label38.Click
        ' Opens frmEtiquetaAgranel modally. Nothing from it is read back.
        Dim frm As New frmEtiquetaAgranel
        frm.ShowDialog()
    End Sub

    Private Sub txtFechaI_Load(sender As System.Object, e As System.EventArgs) Handles txtFechaI.Load

    End Sub

End Class
