' Handles the purchase form's secondary actions. One shared highlight control, Borde, is moved to
' frame whichever percentage box has focus. Small handlers link an alternate code, change the due
' date, and open the supplier, pricing and new-product dialogs. Cancelling first confirms with the
' user and, when payables apply, looks up the document's payable movement. Then, in one
' transaction, it gives back quantities linked to order lines, posts an inventory exit for the
' grid rows up to the first one with no quantity, marks the header cancelled and cancels the
' payable movement.
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure


    ''' <summary>
    ''' The border is made 18 pixels wider than the box and shifted 12 left and 23 up so it frames
    ''' it; for example, a 60-pixel box at (100, 50) gets a 78-pixel border at (88, 27).
    ''' </summary>
    Private Sub txtPDescto_txtGotFocus() Handles txtPDescto.txtGotFocus
        Borde.Width = txtPDescto.Width + 18
        Borde.Location = New Point(txtPDescto.Left - 12, txtPDescto.Top - 23)
        Borde.Visible = True
    End Sub
    ''' <summary>
    ''' Hiding the border on lost focus frees the single shared control for the next box; the IVA
    ''' and IEPS boxes below repeat the same geometry.
    ''' </summary>
    Private Sub txtPDescto_txtLostFocus() Handles txtPDescto.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub txtIVAP_txtGotFocus() Handles txtIVAP.txtGotFocus
        Borde.Width = txtIVAP.Width + 18
        Borde.Location = New Point(txtIVAP.Left - 12, txtIVAP.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtIVAP_txtLostFocus() Handles txtIVAP.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub txtIEPSP_txtGotFocus() Handles txtIEPSP.txtGotFocus
        Borde.Width = txtIEPSP.Width + 18
        Borde.Location = New Point(txtIEPSP.Left - 12, txtIEPSP.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtIEPSP_txtLostFocus() Handles txtIEPSP.txtLostFocus
        Borde.Visible = False
    End Sub

    ''' <summary>
    ''' An empty entry, or one equal to the label's own text, stores nothing; otherwise the code is
    ''' saved as an alternate of the code in lblDescripcion.Tag with equivalence 1.
    ''' </summary>
    Private Sub lblCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCodigo.Click
        Dim Codigo As String
        Codigo = InputBox("", "Codigo Bodega", "")
        If Codigo = lblDescripcion.Text Or Codigo = "" Then Exit Sub
        Dim consql As New clsConexiones.clsConexiones
        Dim cnn8 As New SqlClient.SqlConnection
        consql.Conexion(cnn8)
        ' Single quotes are doubled so a quote inside either code does not end the SQL literal.
        consql.EjecutaSQL("INSERT INTO ALTERNOS (CODIGO, CODALTERNO, EQUIVALENCIA) VALUES ('" & Replace(lblDescripcion.Tag, "'", "''") & "', '" & Replace(Codigo, "'", "''") & "',1)", cnn8)
        cnn8.Close()
    End Sub

    Private Sub btnPreciar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreciar.Click
        ' The pricing form is late-bound as Object, so IDCompra and ShowDialog are resolved at run
        ' time; it gets this purchase's ID and runs modally.
        Dim Valuadores As Object = Tardio("clsPOS.frmUtilidades2")
        Valuadores.IDCompra = ID
        Valuadores.ShowDialog()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        If modCompras.Mensaje.Mensaje("¿Deseas cancelar la compra?", "", True, True, True) = False Then Exit Sub

        ' With payables turned off globally, every payables check is skipped and Movimiento stays
        ' 0, so the payable cancel step near the end also never runs.
        If modCompras.gloAfectarCxP = False Then GoTo Quito

        Dim Referencia As String
        Dim cxp As New clsCxP.clsCxP
        Dim Movimiento As Long
        Dim StrCancelacionCXP As String = ""

        If AfectaCxP = True Then

            ' A document with any payments applied cannot be cancelled until those payments are
            ' cancelled.
            If Abonos <> 0 Then
                MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim Serie As String
            ' Serie and Referencia swap roles by this flag: for serie A, folio 15 and reference
            ' F-900, true gives Serie "F-900" and Referencia "A-15"; false gives Serie "A-15" and
            ' Referencia "F-900".
            If modCompras.gloREFERENCIACxP = True Then
                Serie = txtReferencia.Texto
                Referencia = txtSerie.Texto + "-" + txtFolio.Texto
            Else
                Serie = txtSerie.Texto + "-" + txtFolio.Texto
                Referencia = txtReferencia.Texto
            End If


            ' A result of 0 means no payable movement matched the supplier, serie and reference.
            Movimiento = cxp.ValidaMovimientoCXP(txtProveedor.Texto, Serie, Referencia)
            If Movimiento = 0 Then
                ' Answering Yes continues with Movimiento still 0, so the stock is still reversed but no
                ' payable movement is cancelled.
                If MsgBox("No se encotro el movimiento en CxP del documento." + vbCrLf + "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
            Else

            End If

        End If

Quito:

        Dim Minv As clsMinv.clsMinv
        Dim consql As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        ' A failed connection ends the cancel before any transaction exists, so nothing is
        ' changed.
        If consql.Conexion(cnn) = False Then Exit Sub
        Dim tr As SqlClient.SqlTransaction
        ' Every write below joins tr, so a failure in any step rolls back the order links,
        ' inventory, status and payable together.
        tr = cnn.BeginTransaction("COMPRA")
        Dim sSQL As String

        Dim Datos As New DataTable

        Dim cmd As SqlClient.SqlCommand
        Dim SQLDR As SqlClient.SqlDataReader
        Try


        ' Only purchase lines tied to an order line (REFERENCIA>0) are reversed; for example, an
        ' order line with 10 linked units loses the 4 this purchase received and drops to 6.
        If strTipo <> "" Then

            sSQL = "SELECT CANTIDAD, REFERENCIA FROM COMPRAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0"
            cmd = New SqlClient.SqlCommand(sSQL, cnn)
            cmd.Transaction = tr
            SQLDR = cmd.ExecuteReader
            While SQLDR.Read
                sSQL = "UPDATE ORDENES_PART SET ENLAZADOS=ENLAZADOS - " & SQLDR.Item("CANTIDAD") & " WHERE ID=" & SQLDR.Item("REFERENCIA")
                consql.EjecutaSQLAtomico(sSQL, cnn, tr)
            End While
            SQLDR.Close()
        End If


        Dim Fila As Integer

        Minv = New clsMinv.clsMinv
        ' The inventory object is set up with this purchase's flags for average and last cost.
        Minv.Inicializa(False, True)
        Minv.CostoPromedio = AfectaCtoPromedio
        Minv.UltimoCosto = AfectaUltCosto


        ' Rows are read until the first one with an empty quantity; each becomes a "CM" line with
        ' its code, quantity and cost, filed under "C_" plus Concepto and the folio.
        For Fila = 0 To Grid.Rows.Count - 1

            If Len(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Fila).Value) = 0 Then Exit For
            Minv.AddPartida("CM", Grid.Item(Grid.Columns.Item("CODIGO").Index, Fila).Value, Grid.Item(Grid.Columns.Item("CANTIDAD").Index, Fila).Value, Grid.Item(Grid.Columns.Item("COSTO").Index, Fila).Value, 0, txtFecha.Fecha, "", txtProveedor.Texto, txtUsuario.Texto, "", "C_" + Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, "", 0)
        Next

        ' The collected lines are posted as an exit inside the same transaction.
        Minv.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, cnn, tr, False, True, False)
        Minv = Nothing

        ' The header is found by serie and folio, passed as parameters.
        sSQL = "UPDATE COMPRAS_CAB SET STATUS='C' WHERE SERIE=@SERIE AND FOLIO=@FOLIO"

        cmd = New SqlClient.SqlCommand(sSQL, cnn)
        cmd.Transaction = tr
        cmd.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
        cmd.Parameters.AddWithValue("@FOLIO", txtFolio.Texto)
        cmd.ExecuteNonQuery()

        If modCompras.gloAfectarCxP = True Then
            ' The payable is cancelled only when a movement was found (Movimiento > 0).
            If AfectaCxP = True And Movimiento > 0 Then
                StrCancelacionCXP = cxp.CancelaMovimientoCXPAtomico(Movimiento, cnn, tr)
            End If
        End If

        tr.Commit()
        cnn.Close()
        Catch ex As Exception
            ' On any error the open reader is closed, the transaction is rolled back and the
            ' exception is rethrown, so the cancelled label and message below never appear.
            If SQLDR IsNot Nothing AndAlso Not SQLDR.IsClosed Then SQLDR.Close()
            tr.Rollback()
            cnn.Close()
            Throw
        End Try

        ' This is reached only after a successful commit; disabling the button stops a second
        ' cancel from this form.
        lblCancelado.Visible = True
        btnCancelar.Enabled = False
        modCompras.Mensaje.Mensaje("Compra cancelada con éxito.", "", True, False, True)


    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub btnProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProveedor.Click
        If modCompras.Acceso.Acceso(1212, True, "") = False Then Exit Sub

        If Len(txtProveedor.Texto) = 0 Then
            txtProveedor.Enfoca()
            Exit Sub
        End If

        ' An empty supplier name is taken to mean the typed supplier code did not resolve, so
        ' focus goes back to the code box.
        If Len(txtNombreProveedor.Texto) = 0 Then
            modCompras.Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If

        Dim Cliente As New clsProveedores.clsProveedores

        Cliente.EditarProveedor(txtProveedor.Texto, False)

    End Sub

    Private Sub tmrIniciar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrIniciar.Tick
        ' The timer turns itself off first, so focus is placed on the supplier box only once.
        tmrIniciar.Enabled = False
        txtProveedor.Enfoca()

    End Sub

    Private Sub txtReferencia_Avanza() Handles txtReferencia.Avanza
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReferencia.Load

    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblFechaVencimiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFechaVencimiento.Click
        ' The due date stays disabled until this label is clicked; the save handler below disables
        ' it again.
        txtFechaVencimiento.Enabled = True
    End Sub

    Private Sub txtFechaVencimiento_Avanza() Handles txtFechaVencimiento.Avanza
        ' The update runs only while btnAceptar is disabled; otherwise the new date is left in the
        ' box and nothing is written.
        If btnAceptar.Enabled = True Then Exit Sub
        Dim consql As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        consql.Conexion(cnn)

        Dim Fecha As String
        ' The date is written as eight digits, year then month then day, with no separators, for
        ' both the CXP and COMPRAS_CAB updates.
        Fecha = Format(txtFechaVencimiento.Fecha, "yyyyMMdd")

        ' The payable is matched by its supplier and the reference it was charged under (the
        ' supplier's reference or serie-folio, as gloREFERENCIACxP says), while the header is matched by ID.
        Dim cmd As New SqlClient.SqlCommand("UPDATE CXP SET FECHA_VENC=@FECHA WHERE PROVEEDOR=@PROVEEDOR AND REFERENCIA=@REFERENCIA", cnn)
        cmd.Parameters.AddWithValue("@FECHA", Fecha)
        cmd.Parameters.AddWithValue("@PROVEEDOR", txtProveedor.Texto)
        cmd.Parameters.AddWithValue("@REFERENCIA", If(modCompras.gloREFERENCIACxP, txtReferencia.Texto, txtSerie.Texto & "-" & txtFolio.Texto))
        cmd.ExecuteNonQuery()
        consql.EjecutaSQL("UPDATE COMPRAS_CAB SET   FECHAV ='" & Fecha & "' WHERE ID=" & ID, cnn)
        cnn.Close()
        txtFechaVencimiento.Enabled = False
    End Sub

    Private Sub txtFechaVencimiento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaVencimiento.Load

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub btnNuevoP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevoP.Click

        Dim Producto As New clsInventario.clsInventario

        ' After the new product code is handled, focus returns to the code box so the product can
        ' be entered on the purchase.
        Producto.NuevoCodigo(True)
        txtCodigo.Enfoca()


    End Sub

End Class
