' Manages the sale grid and customer field of the point-of-sale form. It fills a grid row from a
' product-code lookup, filters keystrokes typed into grid cells, recalculates a row after it is
' edited, and loads customer data that sets the discount and price list. Whenever the customer
' lookup changes the discount or the price-list combo, it calls CambiaPrecios afterwards. The
' timers each set focus once and then switch themselves off.
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports clsPOS.modPOS


Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the row's CODIGO cell, looks the code up, and closes the connection before using the
    ''' result. If the connection cannot be opened, it returns and leaves the row unchanged. On
    ''' success it fills the row's cells and calls Calculos to recompute the row.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer)
        Dim Codigo As String = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim Con As New clsConexiones.clsConexiones
        Dim CnAdmin As New SqlConnection
        Dim row As DataRow
        If Not Con.Conexion(CnAdmin) Then Exit Sub
        row = Con.BuscaCodigo(Codigo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA", CnAdmin)
        CnAdmin.Close()
        ' Index 0 is DESCRIPCION, the first requested field, so a DBNull there is treated as an
        ' unknown code and only the description cell is blanked.
        If row(0) Is DBNull.Value Then
            modPOS.Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = row("DESCRIPCION")
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = row.Item("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            Grid(Grid.Columns("UMED").Index, Renglon).Value = row.Item("UMEDIDA").ToString()

            Calculos(Renglon, True)
        End If


    End Sub

    ''' <summary>
    ''' An empty ID does nothing. Otherwise the lookup runs through btnShow's click handler.
    ''' </summary>
    Private Sub txtID_Avanza() Handles txtID.Avanza
        If Len(txtID.Texto) = 0 Then Exit Sub
        btnShow.PerformClick()
    End Sub

    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        ' The product-code field receives focus only when it is both enabled and visible.
        If txtCodigo.Enabled And txtCodigo.Visible Then txtCodigo.Enfoca()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick

        ' The key is copied only when the picker reports OK. Focus returns to the customer field
        ' either way.
        With New clsClientes.clsClientes
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With


        txtCliente.Enfoca()

    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()

    End Sub

    ''' <summary>
    ''' Loads the customer whose key is typed and applies its credit, balance, discount and price
    ''' list to the form. An empty key just disables the customer button.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then 'Cliente sin valor
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                Exit Sub
            End If
            Dim Cn As New clsConexiones.clsConexiones()
            Dim CnA As New SqlClient.SqlConnection
            Cn.Conexion(CnA)
            Dim row As DataRow
            Dim TablaC As DataTable
            ' Single quotes are doubled before concatenation, so a key such as A'B is sent as
            ' 'A''B'.
            TablaC = Cn.LeerSQL("SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, PRECIO FROM CLIENTES WHERE CLAVE='" & txtCliente.Texto.Replace("'", "''") & "'", CnA)
            CnA.Close()

            If TablaC.Rows.Count = 0 Then
                modPOS.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                ' An unknown key falls back to "MOSTR" and disables credit.
                txtCliente.Texto = "MOSTR"
                txtCliente.Enfoca()
                CreditoPermitido = False
            Else
                row = TablaC.Rows(0)
                txtNombreCliente.Texto = row.Item("NOMBRE")
                ' The CREDITO flag also decides whether the balance and its label are shown.
                CreditoPermitido = row.Item("CREDITO")
                txtSaldo.Visible = CreditoPermitido
                lblSaldo.Visible = CreditoPermitido
                txtSaldo.Valor = row.Item("SALDO")
                btnCliente.Enabled = True
                Dim PRECIO As Integer = row.Item("PRECIO")

                ' Prices are recalculated only when the customer's discount differs from the
                ' current one. The banner is shown only for a positive discount.
                If row.Item("DESCTO_CONTADO") <> txtDescuentoGeneral.Valor Then
                    txtDescuentoGeneral.Valor = row.Item("DESCTO_CONTADO")
                    If row.Item("DESCTO_CONTADO") > 0 Then
                        lblAbierta.Visible = True
                        lblAbierta.Text = "CLIENTE CON DESCUENTO"
                    Else
                        lblAbierta.Visible = False
                    End If
                    CambiaPrecios()
                End If

                ' PRECIO is a 1-based price-list number, and 0 means use PrecioActual. For
                ' example, PRECIO 3 selects combo index 2, and CambiaPrecios runs only if the
                ' index actually changes.
                If PRECIO = 0 Then
                    If cboPrecio.SelectedIndex <> PrecioActual - 1 Then
                        cboPrecio.SelectedIndex = PrecioActual - 1
                        CambiaPrecios()
                    End If
                Else
                    If cboPrecio.SelectedIndex <> PRECIO - 1 Then
                        cboPrecio.SelectedIndex = PRECIO - 1
                        CambiaPrecios()
                    End If
                End If


                ' The error marker is cleared only once a customer name has been loaded.
                If Len(txtNombreCliente.Texto) > 0 Then btnCliente.Enabled = True : ErrorProvider1.Clear()
            End If
        Catch ex As Exception
            modPOS.Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub


    ''' <summary>
    ''' This timer fires once, then moves focus to the ID field if that field is visible.
    ''' </summary>
    Private Sub tmrID_Tick(sender As Object, e As EventArgs) Handles tmrID.Tick
        tmrID.Enabled = False
        If txtID.Visible Then txtID.Enfoca()
    End Sub

    ''' <summary>
    ''' An apostrophe typed into a cell is replaced with a hyphen, so cell text never contains one.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cellTextBox.KeyPress

        Select Case e.KeyChar
            Case "'"
                e.KeyChar = "-"
        End Select

    End Sub


    Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing


        ' The editing control is cast to a TextBox. Because DataGridView reuses editing controls,
        ' removing the handler before adding it keeps validar_Keypress from being attached more
        ' than once.
        Dim Tb As TextBox = CType(e.Control, TextBox)
        RemoveHandler Tb.KeyPress, AddressOf validar_Keypress
        AddHandler Tb.KeyPress, AddressOf validar_Keypress


        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim CurrentTxt = CType(e.Control, TextBox)
        Dim ColorSeleccion As Long
        With e.CellStyle
            Dim FuenteOriginal As Font = e.CellStyle.Font

            ' The Static bold font is built only on the first call, using TamFuente at that
            ' moment, and is reused afterwards.
            Static Negrita As New Font(FuenteOriginal.FontFamily, TamFuente, FontStyle.Bold)
            .Font = Negrita
            ' The highlight colour is read from Tema.ini, with the given default used when the
            ' entry is absent.
            ColorSeleccion = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORSELECCION", -47872)
            .BackColor = Color.FromArgb(ColorSeleccion)
            .ForeColor = Color.White
        End With

    End Sub

    ''' <summary>
    ''' In CANTIDAD, %DESCTO, and PRECIO when PrecioPOS is set, only digits, backspace and one
    ''' decimal point are accepted. For example, typing "." into "12.5" is rejected. "*" passes only
    ''' when Bascula is set and also shows the wait cursor. PRECIO without PrecioPOS rejects every
    ''' key.
    ''' </summary>
    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)


        Dim columna As Integer
        columna = Grid.CurrentCell.ColumnIndex
        If columna = Grid.Columns("CANTIDAD").Index Or (columna = Grid.Columns("PRECIO").Index And PrecioPOS) _
        Or columna = Grid.Columns("%DESCTO").Index Then
            Dim car As Char = e.KeyChar

            Dim txt As TextBox = CType(sender, TextBox)
            If car = "*" Then
                If Bascula Then
                    e.Handled = False
                    Me.Cursor = Cursors.WaitCursor

                Else
                    e.Handled = True

                End If
            Else
                If Char.IsNumber(car) Or car = Chr(8) Or (car = "." And Not txt.Text.Contains(".")) Then

                Else
                    e.Handled = True
                End If
            End If

        ElseIf columna = Grid.Columns("PRECIO").Index Then
            If Not PrecioPOS Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Editing quantity, price or discount recalculates the row. If the quantity ends below
    ''' CantidadOriginal, BorraPoliticas is called for that code. The code is read from the current
    ''' cell's row, not from e.RowIndex.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit


        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            Calculos(e.RowIndex, True)
            If CantidadOriginal > Grid.Item("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then
                Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                BorraPoliticas(Codigo)
            End If
        End If

    End Sub

    Private Sub txtPrecio_Load(sender As Object, e As EventArgs) Handles txtPrecio.Load
    End Sub
    ''' <summary>
    ''' This timer and the two below each fire once, disable themselves, then focus their field.
    ''' </summary>
    Private Sub tmrCantidad_Tick(sender As Object, e As EventArgs) Handles tmrCantidad.Tick
        tmrCantidad.Enabled = False
        txtCantidad.Enfoca()
    End Sub

    Private Sub tmrPrecio_Tick(sender As Object, e As EventArgs) Handles tmrPrecio.Tick
        tmrPrecio.Enabled = False
        txtPrecio.Enfoca()
    End Sub

    Private Sub tmrCodigo_Tick(sender As Object, e As EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtCodigo_Load(sender As Object, e As EventArgs) Handles txtCodigo.Load
    End Sub

    ''' <summary>
    ''' Access to customer updates is checked first. An empty key returns focus to the field. An
    ''' empty name means the customer lookup failed, so editing is refused.
    ''' </summary>
    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click

        If Not modPOS.Acceso.Acceso(Modulos.actualizacionCliente, True, "") Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then txtCliente.Enfoca() : Exit Sub

        If Len(txtNombreCliente.Texto) = 0 Then
            modPOS.Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
        Else
            Dim cliente As New clsClientes.clsClientes()
            cliente.EditarCliente(txtCliente.Texto, False)

        End If
    End Sub

    Private Sub txtID_Load(sender As Object, e As EventArgs) Handles txtID.Load
    End Sub

End Class
