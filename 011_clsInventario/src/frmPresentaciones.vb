' Edits up to six presentations of one product, each one a component code with a quantity and a
' unit. The caller sets Codigo before the form loads. On load the form reads the product's rows
' from PRESENTACIONES, joined to INVENTARIO, into six on-screen slots and keeps each slot's
' original code and quantity in varCod. Each slot's code field offers a lookup dialog, and when it
' loses focus it checks the code and fills in the description and unit. Accept compares the slots
' with that snapshot, and only when something differs does it replace all of the product's saved
' presentations, reporting success to the caller through Ok.
Imports System.Data.SqlClient

Public Class frmPresentaciones
    ''' <summary>
    ''' The parent product code, set by the caller. It filters the load query, is written as CODIGO
    ''' on every saved row and is the value no slot code may equal.
    ''' </summary>
    Public Codigo As String
    Public Descripcion As String
    ''' <summary>
    ''' Result for the caller. Load resets it to False and Accept sets it to True when a slot
    ''' changed. A connection or save failure puts it back to False, so the form only closes through
    ''' Accept with Ok still True.
    ''' </summary>
    Public Ok As Boolean
    Private RengAnterior As Integer
    ''' <summary>
    ''' Six elements (indexes 0 to 5), one per slot, holding the code and quantity as loaded. A slot
    ''' with no loaded row keeps the defaults: Nothing for the code and 0 for the quantity.
    ''' </summary>
    Private varCod(5) As Datos
    Structure Datos
        Dim Codigo As String
        Dim Cantidad As Double
    End Structure
    ''' <summary>
    ''' Enter (character 13) is swallowed and replaced with a Tab keystroke, so focus moves to the
    ''' next field and fires that field's lost-focus lookup.
    ''' </summary>
    Private Sub frmPresentaciones_KeyPress(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmPresentaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conx As New clsConexiones.clsConexiones
        Dim Rs As DataTable
        Dim R As DataRow
        Dim cnxAux As New SqlConnection
        Ok = False
        txtCodigo.Texto = Codigo
        txtDescripcion.Texto = Descripcion

        ' On a failed connection the slots and the snapshot stay empty. Accept then counts any
        ' filled slot as a change.
        If Conx.Conexion(cnxAux) = False Then
            Exit Sub
        End If
        Rs = New DataTable


        ' One row per presentation, joined on the component code so each row carries the
        ' component's inventory description. The ORDER BY decides which slot each row lands in.
        ' Single quotes in Codigo are doubled so they stay inside the string literal.
        Rs = Conx.LeerSQL("SELECT     dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CONTENIDO, " & _
                          "dbo.PRESENTACIONES.ID FROM dbo.PRESENTACIONES INNER JOIN " & _
                          " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGOCOMP = dbo.INVENTARIO.CODIGO " & _
                          " WHERE  dbo.PRESENTACIONES.CODIGO = '" & Replace(Codigo, "'", "''") & "' ORDER BY dbo.INVENTARIO.CODIGO", cnxAux)
        ' The DataTable already holds every row, so the connection can be closed before the slots
        ' are filled.
        cnxAux.Close()
        RengAnterior = Rs.Rows.Count - 1


        Conx = Nothing
        ' Slots are filled by fixed row index. When there are fewer than six rows, the first
        ' missing index throws and the empty Catch stops filling there. For example, with 2 rows,
        ' slots 1 and 2 are filled, Rows(2) throws, and slots 3 to 6 and varCod(2 to 5) keep their
        ' defaults. Rows past the sixth are not shown.
        Try
            R = Rs.Rows(0)
            Me.txtCantidad1.Texto = R("CONTENIDO")
            txtCodigoAlt1.Texto = R("CODIGO")
            txtMed1.Texto = R("UMEDIDA")
            txtDescripcion1.Texto = R("DESCRIPCION")
            ' The row's ID is kept in the code field's Tag. Accept does not copy it into the saved
            ' rows.
            txtCodigoAlt1.Tag = R("ID")

            ' Snapshot of this slot as loaded, compared against the fields by Accept to detect
            ' edits.
            varCod(0).Codigo = R("CODIGO")
            varCod(0).Cantidad = R("CONTENIDO")

            R = Rs.Rows(1)
            Me.txtCantidad2.Texto = R("CONTENIDO")
            txtCodigoAlt2.Texto = R("CODIGO")
            txtMed2.Texto = R("UMEDIDA")
            txtDescripcion2.Texto = R("DESCRIPCION")
            txtCodigoAlt2.Tag = R("ID")
            varCod(1).Codigo = R("CODIGO")
            varCod(1).Cantidad = R("CONTENIDO")

            R = Rs.Rows(2)
            Me.txtCantidad3.Texto = R("CONTENIDO")
            txtCodigoAlt3.Texto = R("CODIGO")
            txtMed3.Texto = R("UMEDIDA")
            txtDescripcion3.Texto = R("DESCRIPCION")
            txtCodigoAlt3.Tag = R("ID")
            varCod(2).Codigo = R("CODIGO")
            varCod(2).Cantidad = R("CONTENIDO")

            R = Rs.Rows(3)
            Me.txtCantidad4.Texto = R("CONTENIDO")
            txtCodigoAlt4.Texto = R("CODIGO")
            txtMed4.Texto = R("UMEDIDA")
            txtDescripcion4.Texto = R("DESCRIPCION")
            txtCodigoAlt4.Tag = R("ID")
            varCod(3).Codigo = R("CODIGO")
            varCod(3).Cantidad = R("CONTENIDO")

            R = Rs.Rows(4)
            Me.txtCantidad5.Texto = R("CONTENIDO")
            txtCodigoAlt5.Texto = R("CODIGO")
            txtMed5.Texto = R("UMEDIDA")
            txtDescripcion5.Texto = R("DESCRIPCION")
            txtCodigoAlt5.Tag = R("ID")
            varCod(4).Codigo = R("CODIGO")
            varCod(4).Cantidad = R("CONTENIDO")

            R = Rs.Rows(5)
            Me.txtCantidad6.Texto = R("CONTENIDO")
            txtCodigoAlt6.Texto = R("CODIGO")
            txtMed6.Texto = R("UMEDIDA")
            txtDescripcion6.Texto = R("DESCRIPCION")
            txtCodigoAlt6.Tag = R("ID")
            varCod(5).Codigo = R("CODIGO")
            varCod(5).Cantidad = R("CONTENIDO")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the inventory lookup dialog modally and copies the chosen code only when the user
    ''' confirmed. The description and unit come from the lost-focus handler.
    ''' </summary>
    Private Sub txtCodigoAlt1_btnClick() Handles txtCodigoAlt1.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt1.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Keeps slot 1's description and unit in step with its code. An empty code clears only the
    ''' description, which makes Accept skip this slot. The unit text is left as it was.
    ''' </summary>
    Private Sub txtCodigoAlt1_txtLostFocus() Handles txtCodigoAlt1.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt1.Texto) = 0 Then
            txtDescripcion1.Texto = ""
            Exit Sub
        End If
        ' A product cannot be its own presentation. Accept is disabled until a slot's lookup
        ' succeeds with a different code.
        If txtCodigoAlt1.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        ' Reads the description and unit for the typed code from the row returned by BuscaCodigo.
        R = op.BuscaCodigo(txtCodigoAlt1.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion1.Texto = R("DESCRIPCION")
        txtMed1.Texto = R("UMEDIDA")
        op = Nothing

    End Sub

    ''' <summary>
    ''' Lookup button for slot 2, same as slot 1.
    ''' </summary>
    Private Sub txtCodigoAlt2_btnClick() Handles txtCodigoAlt2.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt2.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Lost-focus check for slot 2, same rules as slot 1: empty clears the description, and the
    ''' product's own code disables Accept.
    ''' </summary>
    Private Sub txtCodigoAlt2_txtLostFocus() Handles txtCodigoAlt2.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt2.Texto) = 0 Then
            txtDescripcion2.Texto = ""
            Exit Sub
        End If
        If txtCodigoAlt2.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        R = op.BuscaCodigo(txtCodigoAlt2.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion2.Texto = R("DESCRIPCION")
        txtMed2.Texto = R("UMEDIDA")
        op = Nothing
    End Sub

    ''' <summary>
    ''' Lookup button for slot 3.
    ''' </summary>
    Private Sub txtCodigoAlt3_btnClick() Handles txtCodigoAlt3.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt3.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Lost-focus check for slot 3, same rules as slot 1.
    ''' </summary>
    Private Sub txtCodigoAlt3_txtLostFocus() Handles txtCodigoAlt3.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt3.Texto) = 0 Then
            txtDescripcion3.Texto = ""
            Exit Sub
        End If
        If txtCodigoAlt3.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        R = op.BuscaCodigo(txtCodigoAlt3.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion3.Texto = R("DESCRIPCION")
        txtMed3.Texto = R("UMEDIDA")
        op = Nothing
    End Sub

    ''' <summary>
    ''' Lookup button for slot 4.
    ''' </summary>
    Private Sub txtCodigoAlt4_btnClick() Handles txtCodigoAlt4.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt4.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Lost-focus check for slot 4, same rules as slot 1.
    ''' </summary>
    Private Sub txtCodigoAlt4_txtLostFocus() Handles txtCodigoAlt4.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt4.Texto) = 0 Then
            txtDescripcion4.Texto = ""
            Exit Sub
        End If
        If txtCodigoAlt4.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        R = op.BuscaCodigo(txtCodigoAlt4.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion4.Texto = R("DESCRIPCION")
        txtMed4.Texto = R("UMEDIDA")
        op = Nothing

    End Sub

    ''' <summary>
    ''' Lookup button for slot 5.
    ''' </summary>
    Private Sub txtCodigoAlt5_btnClick() Handles txtCodigoAlt5.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt5.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Lost-focus check for slot 5, same rules as slot 1.
    ''' </summary>
    Private Sub txtCodigoAlt5_txtLostFocus() Handles txtCodigoAlt5.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt5.Texto) = 0 Then
            txtDescripcion5.Texto = ""
            Exit Sub
        End If
        If txtCodigoAlt5.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        R = op.BuscaCodigo(txtCodigoAlt5.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion5.Texto = R("DESCRIPCION")
        txtMed5.Texto = R("UMEDIDA")
        op = Nothing

    End Sub

    ''' <summary>
    ''' Lookup button for slot 6.
    ''' </summary>
    Private Sub txtCodigoAlt6_btnClick() Handles txtCodigoAlt6.btnClick
        Dim ayuda As New frmAyudaInventario
        ayuda.ShowDialog()
        If ayuda.Ok Then txtCodigoAlt6.Texto = ayuda.Codigo
    End Sub

    ''' <summary>
    ''' Lost-focus check for slot 6, same rules as slot 1.
    ''' </summary>
    Private Sub txtCodigoAlt6_txtLostFocus() Handles txtCodigoAlt6.txtLostFocus
        Dim op As clsProcedures.clsProcedures
        Dim R As DataRow
        If Len(txtCodigoAlt6.Texto) = 0 Then
            txtDescripcion6.Texto = ""
            Exit Sub
        End If
        If txtCodigoAlt6.Texto = Codigo Then
            modInventario.Mensaje.Mensaje("El código de la presentación no puede ser igual que el código del producto principal", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        btnAceptar.Enabled = True
        op = New clsProcedures.clsProcedures
        R = op.BuscaCodigo(txtCodigoAlt6.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
        txtDescripcion6.Texto = R("DESCRIPCION")
        txtMed6.Texto = R("UMEDIDA")
        op = Nothing

    End Sub

    ''' <summary>
    ''' Change detection looks only at each slot's code and numeric quantity, not at the unit or
    ''' description. Quantities go through Val, so a loaded 12 against typed "12.0" gives 12 = 12
    ''' and counts as unchanged. When no slot differs, Ok stays False and the form stays open
    ''' without saving.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If varCod(0).Codigo <> txtCodigoAlt1.Texto Or varCod(0).Cantidad <> Val(txtCantidad1.Texto) Then
            Ok = True
        ElseIf varCod(1).Codigo <> txtCodigoAlt2.Texto Or varCod(1).Cantidad <> Val(txtCantidad2.Texto) Then
            Ok = True
        ElseIf varCod(2).Codigo <> txtCodigoAlt3.Texto Or varCod(2).Cantidad <> Val(txtCantidad3.Texto) Then
            Ok = True
        ElseIf varCod(3).Codigo <> txtCodigoAlt4.Texto Or varCod(3).Cantidad <> Val(txtCantidad4.Texto) Then
            Ok = True
        ElseIf varCod(4).Codigo <> txtCodigoAlt5.Texto Or varCod(4).Cantidad <> Val(txtCantidad5.Texto) Then
            Ok = True
        ElseIf varCod(5).Codigo <> txtCodigoAlt6.Texto Or varCod(5).Cantidad <> Val(txtCantidad6.Texto) Then
            Ok = True
        End If
        If Ok = False Then
            Exit Sub
        End If

        Dim dtWork As DataTable
        Dim Cn As clsConexiones.clsConexiones
        Dim Cr As clsCrearTablas.clsCrearTablas
        Dim R As DataRow
        Dim cnxLocal As SqlConnection
        Dim Res As Integer
        Cr = New clsCrearTablas.clsCrearTablas
        ' Starts from the empty PRESENTACIONES-shaped table supplied by TablaPresentaciones, so
        ' the columns set below must exist in it.
        dtWork = Cr.TablaPresentaciones
        Cr = Nothing

        ' A slot is written only when its quantity is above zero and it has a description. Val of
        ' blank or non-numeric text is 0, so clearing a slot's quantity or code drops it. Because
        ' the save deletes first, that presentation is then removed from the database.
        If Val(txtCantidad1.Texto) > 0 And Len(txtDescripcion1.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad1.Texto)
            ' CODIGO is the parent and CODIGOCOMP the component, the same pairing the load query
            ' joins on.
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed1.Texto
            R("CODIGOCOMP") = txtCodigoAlt1.Texto
            dtWork.Rows.Add(R)
        End If

        If Val(txtCantidad2.Texto) > 0 And Len(txtDescripcion2.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad2.Texto)
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed2.Texto
            R("CODIGOCOMP") = txtCodigoAlt2.Texto
            dtWork.Rows.Add(R)
        End If

        If Val(txtCantidad3.Texto) > 0 And Len(txtDescripcion3.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad3.Texto)
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed3.Texto
            R("CODIGOCOMP") = txtCodigoAlt3.Texto
            dtWork.Rows.Add(R)
        End If

        If Val(txtCantidad4.Texto) > 0 And Len(txtDescripcion4.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad4.Texto)
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed4.Texto
            R("CODIGOCOMP") = txtCodigoAlt4.Texto
            dtWork.Rows.Add(R)
        End If

        If Val(txtCantidad5.Texto) > 0 And Len(txtDescripcion5.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad5.Texto)
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed5.Texto
            R("CODIGOCOMP") = txtCodigoAlt5.Texto
            dtWork.Rows.Add(R)
        End If

        If Val(txtCantidad6.Texto) > 0 And Len(txtDescripcion6.Texto) > 0 Then
            R = dtWork.NewRow
            R("CONTENIDO") = Val(txtCantidad6.Texto)
            R("CODIGO") = Codigo
            R("UMEDIDA") = txtMed6.Texto
            R("CODIGOCOMP") = txtCodigoAlt6.Texto
            dtWork.Rows.Add(R)
        End If

        Cn = New clsConexiones.clsConexiones
        cnxLocal = New SqlConnection
        ' Without a connection nothing is deleted or written. Ok goes back to False and the form
        ' stays open.
        If Cn.Conexion(cnxLocal) = False Then
            Ok = False
            Exit Sub
        End If

        ' The product's whole set of presentations is deleted before the new rows are written. Any
        ' slot left out of dtWork is therefore removed from the table, not kept. Writing first
        ' would let the delete wipe out the new rows.
        ' One transaction: a write that fails leaves the saved presentations as they were.
        Dim Trans As SqlTransaction = cnxLocal.BeginTransaction()
        Try
            ' The delete and the insert both run inside Trans, so the Commit after them applies
            ' both or neither.
            Res = Cn.EjecutaSQLAtomico("Delete from Presentaciones where codigo='" & Replace(Codigo, "'", "''") & "'", cnxLocal, Trans)
            Res = Cn.GrabarVariosAtomico("PRESENTACIONES", dtWork, cnxLocal, Trans)
            Trans.Commit()
        Catch ex As Exception
            ' On failure the transaction is rolled back, the error text is shown and the form
            ' stays open for another try. The Finally still closes the connection after this Exit
            ' Sub.
            Trans.Rollback()
            Ok = False
            modInventario.Mensaje.Mensaje(ex.Message, "", True, False, True)
            Exit Sub
        Finally
            cnxLocal.Close()
        End Try
        ' Reached only after a successful Commit, so Ok is True when the form closes.
        modInventario.Mensaje.Mensaje("Configuración almacenada", "", True, False, True)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without saving. Every Accept path that leaves the form open has set Ok to False, so
    ''' the caller sees no change.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCodigoAlt1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigoAlt1.Load

    End Sub
End Class
