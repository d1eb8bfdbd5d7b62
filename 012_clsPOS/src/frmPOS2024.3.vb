' Builds a touch catalogue for a point-of-sale form and handles the form's closing, function keys,
' theme and hourly time windows. Clicking a line button runs Evento, which loads that line's
' products into Catalogo, starting at index 1, and lays out the first page through BotonProductos.
' Each product button carries its Catalogo index in Tag, so EventoInv can either open the price
' dialog and add the item through Meter, or let the user assign a photo through BuscaInve.
' BotonProductos shares the intLeft and intTop layout cursors with Evento, so Evento must reset
' intLeft and fill Catalogo before any button is built. Settings come from INI files under
' AppPath, and FormClosing and FormClosed both clear the POS ABIERTO flag.
Imports ExtControls
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.IO
Imports clsClientes
Imports clsProveedores
Imports clsPOS.modPOS

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub Evento(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Texto As String = sender.text
        TodosBN()

        btnAnt.Enabled = False
        btnSig.Enabled = False

        ' The line button's Tag is the line key matched against strTag and used in the inventory
        ' query.
        Linea = sender.tag
        'Mostrar los productos segun la linea
        Dim intLinea As Integer = 0, clsConex As clsConexiones.clsConexiones, cnn As SqlClient.SqlConnection, dt As DataTable, intMax As Integer, I, J,  K As Integer
        Dim imagen As String
        ' Both branches leave at the first matching line, so only that button's image can change,
        ' and only when its PNG exists.
        For I = 0 To UBound(ImagenLinea)
            If Linea = strTag(I) Then
                imagen = ImagenLinea(I)
                If File.Exists(AppPath() & "\Imagen\Lineas\" & imagen & ".png") Then
                    oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                    Exit For
                End If
                Exit For
            End If
        Next

        ' Positions 1 to 3 never reset intLeft in BotonProductos, so the first row depends on this
        ' starting value.
        intLeft = Inc

        clsConex = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection
        clsConex.Conexion(cnn)

        dt = New DataTable

        ' Single quotes are doubled for the SQL literal. Only products with NUMLIBRE1 above zero
        ' are listed, and NUMLIBRE1 sets the order of the buttons.
        dt = clsConex.LeerSQL("SELECT CODIGO, DESCRIPCION,PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", cnn)
        cnn.Close()


        ' The image and font of each old button were created per button in BotonProductos, so they
        ' are released together with it before the arrays are resized.
        If oBotonInv IsNot Nothing Then
            For Each bOld As Button In oBotonInv
                If bOld IsNot Nothing Then
                    Dim imgOld As Image = bOld.Image
                    Dim fntOld As Font = bOld.Font
                    bOld.Dispose()
                    If imgOld IsNot Nothing Then imgOld.Dispose()
                    fntOld.Dispose()
                End If
            Next
        End If
        If lblPrecios IsNot Nothing Then
            For Each lOld As Label In lblPrecios
                If lOld IsNot Nothing Then lOld.Dispose()
            Next
        End If

        ' ReDim to Count gives slots 0 to Count, and slot 0 stays unused because filling starts at
        ' 1. An empty result leaves one unused slot and an empty panel.
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)

        panelInventario.Controls.Clear()

        ' After the loop, Indice is the row count plus one and serves as the exclusive upper bound
        ' for building buttons.
        Indice = 1
        Pagina = 0
        For Each r In dt.Rows
            Catalogo(Indice).Codigo = r("CODIGO")
            Catalogo(Indice).Precio1 = r("PRECIO1")
            Catalogo(Indice).Precio2 = r("PRECIO2")
            Catalogo(Indice).Precio3 = r("PRECIO3")
            Catalogo(Indice).Precio4 = r("PRECIO4")
            Catalogo(Indice).Precio5 = r("PRECIO5")
            Catalogo(Indice).Imagen = r("TXTLIBRE1")
            Catalogo(Indice).Descripción = r("DESCRIPCION")
            Catalogo(Indice).SePesa = r("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = r("BOOLLIBRE2")
            Indice += 1
        Next

        I = 1
        J = 3
        K = 8
        intMax = J * K

        Do While I <= intMax * Pagina + intMax And I < Indice
            BotonProductos(I)
            I += 1
        Loop

        'Si el indice tiene mas valores que al aumentarle el intmax sigue siendo menos significa que hay mas de una pagina
        If I < Indice Then
            ' UltIndice keeps the first index not yet shown, which is 25 in the 30-row case, and
            ' the next-page button is enabled only when such an index exists.
            Pagina = 0
            UltIndice = I
            btnSig.Enabled = True
        End If

        txtCodigo.Enfoca()

    End Sub

    Private Sub BotonProductos(ByVal intIndice As Integer)

        Dim J As Integer = 3, K As Integer = 8
        Cont = intIndice

        ' Maps a catalogue index to a position 1 to 24 within its page, on any page. For example,
        ' index 30 becomes 6.
        Cont = ((Cont - 1) Mod (J * K)) + 1

        ' The grid has 3 columns and a row pitch of 82 pixels. Positions 4, 7, 10 and so on start
        ' a new row at the left margin. For example, position 5 sits on the second row at Inc plus
        ' one button width plus Inc.
        If Cont <= J Then
            intTop = 0 + Inc
        ElseIf Cont = J + 1 Or Cont = J * 2 + 1 Or Cont = J * 3 + 1 Or Cont = J * 4 + 1 Or Cont = J * 5 + 1 Or Cont = J * 6 + 1 Or Cont = J * 7 + 1 Or Cont = J * 8 + 1 Or Cont = J * 9 + 1 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If

        Dim Imagen As String
        Dim SinImagen As Boolean = False

        ' A missing name or a missing file falls back to none.png and marks the button for the
        ' grey background.
        If Catalogo(intIndice).Imagen <> "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\none.png"
                SinImagen = True
            End If
        Else
            Imagen = AppPath() & "\Imagen\none.png"
            SinImagen = True
        End If


        'Crear el botón del producto y la etiqueta de su precio
        oBotonInv(intIndice) = New Button
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' Tag holds the Catalogo index, which EventoInv reads back with Val.
        oBotonInv(intIndice).Tag = intIndice
        oBotonInv(intIndice).Image = Bitmap.FromFile(Imagen.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8,
                                          FontStyle.Bold)

        ' The grey no-image colour takes precedence over the colour for descriptions ending in KG.
        If SinImagen = True Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
        End If

        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' The price label starts 60 pixels below the button's top and shows Precio1 with thousands
        ' separators, so 1234.5 becomes 1,234.50.
        lblPrecios(intIndice).Location = New Point(intLeft, intTop + 90 - 30)
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio1, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = lblPrecio.Font
        lblPrecios(intIndice).Visible = True

        panelInventario.Controls.Add(oBotonInv(intIndice))
        panelInventario.Controls.Add(lblPrecios(intIndice))

        ' A SALIR button turns coral whatever colour it was given above.
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If


        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv

        ' The cursor moves one button width plus the gap, ready for the next position in the row.
        intLeft = intLeft + (btnMuestra.Width + Inc)


    End Sub

    Private Sub BuscaInve(ByVal Codigo As String)


        Dim ficha As New OpenFileDialog
        Dim ruta As String

        ficha.Filter = "Archivo de imágen (*.png)|*.png"
        ficha.Multiselect = False
        ' Because existence is not checked, a typed name that is not on disk is still accepted.
        ficha.CheckFileExists = False
        ficha.Title = "Selección del archivo"


        ruta = AppPath() & "\Imagen"

        ficha.InitialDirectory = ruta
        ficha.ShowDialog()

        ' A cancelled dialog leaves FileName empty, and then nothing is written.
        If ficha.FileName = "" Then Exit Sub

        Dim Imagen As String = ficha.FileName
        Imagen = Path.GetFileName(Imagen)
        ' Only the bare file name without its four-character .png extension is stored.
        ' BotonProductos later rebuilds the path as Imagen folder plus name plus .png, so the
        ' picture has to sit directly in that folder.
        Imagen = Mid(Imagen, 1, Len(Imagen) - 4)

        Dim clsConex As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        clsConex.Conexion(cnn)


        clsConex.EjecutaSQL("UPDATE INVENTARIO SET TXTLIBRE1='" & Replace(Imagen, "'", "''") & "' WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnn)
        cnn.Close()

    End Sub

    Private Sub EventoInv(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When CONFTOUCH is true, a product click assigns a photo instead of selling.
        Dim EditaFoto As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONFTOUCH", False)

        Dim ValorNumero As Double, Imagen As String

        If EditaFoto = True Then
            BuscaInve(Catalogo(Val(sender.tag)).Codigo)
        Else

            ValorNumero = 0
            If Catalogo(Val(sender.tag)).Imagen <> "" Then
                Imagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
                ' Unlike BotonProductos, the fallback here is the line icon rather than none.png.
                If Dir(Imagen) = "" Then
                    Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
                End If
            Else
                Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If

            Dim CANTIDAD As frmPreciosUniversal = New frmPreciosUniversal
            CANTIDAD.Precio1 = Catalogo(Val(sender.tag)).Precio1
            CANTIDAD.Precio2 = Catalogo(Val(sender.tag)).Precio2
            CANTIDAD.Precio3 = Catalogo(Val(sender.tag)).Precio3
            CANTIDAD.Precio4 = Catalogo(Val(sender.tag)).Precio4
            CANTIDAD.Precio5 = Catalogo(Val(sender.tag)).Precio5
            CANTIDAD.SePesa = Catalogo(Val(sender.tag)).SePesa
            CANTIDAD.Codigo = Catalogo(Val(sender.tag)).Codigo
            CANTIDAD.Descripcion = Catalogo(Val(sender.tag)).Descripción
            CANTIDAD.Imagen = Imagen
            CANTIDAD.ShowDialog()

            ' Only a confirmed dialog adds the item, using the unit PZA and the quantity and price
            ' chosen in the dialog.
            If CANTIDAD.Ok = True Then
                Meter(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción,
                  "PZA", CANTIDAD.ValorNuero, CANTIDAD.Precio, 0, 0, 0)
            Else
                txtCodigo.Enfoca()
            End If
            CANTIDAD.Dispose()
            CANTIDAD = Nothing

        End If
    End Sub

    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' The value is stored only in the backing field. CreateParams reads it when the window handle
    ''' is created, so a change affects the close button from the next handle creation on.
    ''' </summary>
    <System.ComponentModel.DescriptionAttribute("Define si se habilita el botón cerrar en el formulario")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property EnabledCerrar() As Boolean
        Get
            Return _enabledCerrar
        End Get
        Set(ByVal value As Boolean)
            If _enabledCerrar = value Then Exit Property
            _enabledCerrar = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Not _enabledCerrar Then
                ' ClassStyle bit &H200 is the Win32 CS_NOCLOSE style, which disables the window's
                ' close button.
                cp.ClassStyle = cp.ClassStyle Or &H200
            End If
            Return cp
        End Get
    End Property


    Private Shared Sub PintarFondo(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim c1 As Color = Color.FromArgb(153, 179, 204)
        c1 = Color.FromArgb(48, 128, 165)
        Dim c2 As Color = Color.Black
        Dim lgbrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        ' The gradient is stretched over the clip rectangle, so it spans whatever area is being
        ' repainted rather than the whole form.
        Dim rf As Rectangle = e.ClipRectangle

        lgbrush = New System.Drawing.Drawing2D.LinearGradientBrush(rf, c1, c2, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        e.Graphics.FillRectangle(lgbrush, rf)
        lgbrush.Dispose()
    End Sub


    Private Function IncrementoPrecios() As Boolean

        Dim Inicial As Integer, Final As Integer, Hora As Integer
        IncrementoPrecios = False

        ' Without PromosInc.ini, no increment window applies and the result stays False.
        If Not File.Exists(AppPath() & "\PromosInc.ini") Then
            Exit Function
        End If

        Inicial = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "INICIAL", "23")
        Final = ObtenerDatosIni(AppPath() & "\PromosInc.ini", "DATOS", "FINAL", "1")

        Hora = Date.Now.Hour

        ' The window may cross midnight. With the defaults 23 and 1, hour 23 passes because 23 <=
        ' 1 + 23, and hour 0 passes because 0 + 23 >= 23. Hour 2 fails because 2 > 1. Hours 0 to
        ' 12 take the last branch.
        If Inicial <= Final Then
            If Hora >= Inicial And Hora <= Final Then
                IncrementoPrecios = True
            End If
        ElseIf Hora <= 23 And Hora > 12 Then
            If Hora >= Inicial And Hora <= Final + 23 Then
                IncrementoPrecios = True
            End If
        Else
            If Hora + 23 >= Inicial And Hora <= Final Then
                IncrementoPrecios = True
            End If
        End If


    End Function

    Private Function noCumpleHora() As Boolean

        Dim Inicial As Integer, Final As Integer, Hora As Integer
        noCumpleHora = False

        ' Without Promos.ini, the hour always counts as valid and the result stays False.
        If Not File.Exists(AppPath() & "\Promos.ini") Then
            Exit Function
        End If

        Inicial = ObtenerDatosIni(AppPath() & "\Promos.ini", "DATOS", "INICIAL", "8")
        Final = ObtenerDatosIni(AppPath() & "\Promos.ini", "DATOS", "FINAL", "20")

        Hora = Date.Now.Hour

        ' Both bounds count as outside the window. With the defaults 8 and 20, hours 9 to 19
        ' return False, while hours 8 and 20 return True.
        If Hora <= Inicial Or Hora >= Final Then
            noCumpleHora = True
        End If

    End Function

    Private Sub CargaTema()
        'Cargar imagen
        Dim imagen As String
        Dim colorTema As Long
        If Not File.Exists(AppPath() & "\Tema.ini") Then Exit Sub

        ' IMAGEN and IMAGENTOP are used as complete paths, not relative to AppPath.
        imagen = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "IMAGEN", "")
        If Len(imagen) > 0 Then
            If File.Exists(imagen) Then
                ' The old image is released only after its replacement is assigned, so the
                ' PictureBox never shows a released image.
                Dim Anterior As Image = picLogo.Image
                picLogo.Image = Image.FromFile(imagen)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If

        imagen = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "IMAGENTOP", "")
        If Len(imagen) > 0 Then
            If File.Exists(imagen) Then
                Dim Anterior As Image = picTop.Image
                picTop.Image = Image.FromFile(imagen)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If

        colorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORP", 0)
        ' Color.FromArgb takes a 32-bit ARGB value, so colorTema is narrowed to Integer here, and
        ' a stored value outside the Integer range fails the conversion. The default 0 has an
        ' alpha of zero.
        Panel1.BackColor = Color.FromArgb(colorTema)
        picLogo.BackColor = Color.FromArgb(colorTema)

        colorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORTEXTO", &HFF000000)
        lblFecha.ForeColor = Color.FromArgb(colorTema)
        lblUsuario.ForeColor = Color.FromArgb(colorTema)
        lblCliente.ForeColor = Color.FromArgb(colorTema)

        colorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORTOTAL", &HFF000000)
        lblTotal.ForeColor = Color.FromArgb(colorTema)

        ' Plain rows are always white, and only the alternating rows take the configured
        ' COLORGRID.
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        colorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORGRID", &HFFF0F8FF)
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(colorTema)


    End Sub


    Private Sub frmPOS2018_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        ' This marks the POS window as no longer open. FormClosing also writes the flag, but only
        ' when the close is not cancelled.
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)


    End Sub

    Private Sub frmPOS2018_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim CerrarVenta As Boolean = False

        CerrarVenta = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", False)
        ' With CERRARVENTA set, a sale that has lines can't be closed at all outside edit mode,
        ' and focus goes back to whichever box starts data entry.
        If CerrarVenta = True And txtTotal.Valor > 0 And Not Editar Then
            Mensaje.Mensaje("No puedes cerrar la nota cuando aún hay partidas", "", True, False, True)
            e.Cancel = True
            If PrimeroCantidad Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If
            Exit Sub
        End If

        If Not Editar Then
            'Lunes, 21 de Agosto de 2017
            If txtTotal.Valor > 0 Then
                ' Outside edit mode, a sale with a total above zero needs confirmation before the
                ' window closes.
                If Not Mensaje.Mensaje("¿Deseas cerrar la ventana de elaboración de la nota?", "", True, True, True) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        'Cerrar el visor operador y matar el proceso
        If Invocado = True Then

            If verificarProceso() = True Then
                proces.Kill()
            End If


        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)


    End Sub

    Private Sub frmPOS2018_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            txtCodigo.Enfoca()
        ElseIf e.KeyCode = Keys.F7 Then
            e.Handled = True

            ' In COBROS mode, F7 only picks a pending ID and never reaches the layaway branch,
            ' even when txtID is hidden.
            If TIPOCAJA = "COBROS" Then
                If txtID.Visible Then
                    Dim ltdPen As New frmPendientes
                    ltdPen.ShowDialog()
                    If ltdPen.Ok Then
                        txtID.Texto = ltdPen.ID
                    End If
                    ltdPen = Nothing
                End If
                Exit Sub
            End If


            'Si está permitido generar apartados los puede generar



            Dim Apartado As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APARTADO", False)

            If Apartado Then


                ' A layaway needs a total above zero. Its reference joins NotaActual and the folio
                ' with a hyphen.
                If txtTotal.Valor = 0 Then
                    Mensaje.Mensaje("No puedes registrar un pedido en 0", "", True, False, True)
                    Exit Sub
                End If

                FAP = New frmApartado
                FAP.TotalaPagar = txtTotal.Valor
                FAP.Referencia = NotaActual & "-" & txtFolio.Texto
                FAP.ShowDialog()

                If FAP.Ok Then
                    Apartalo()
                End If

            End If

        ElseIf e.KeyCode = Keys.F11 Then
            e.Handled = True
            GrabarAbierta()
        ElseIf e.KeyCode = Keys.F5 Then

            e.Handled = True

            ' F5 switches the user in VENTAS mode. In any other mode it clicks btnEnvio when
            ' either btnEnvio or btnCreditos is visible.
            If TIPOCAJA = "VENTAS" Then
                CambiazoUsuario()
            Else
                If btnEnvio.Visible Or btnCreditos.Visible Then
                    btnEnvio.PerformClick()
                End If
            End If
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Pagar()
        ElseIf e.KeyCode = Keys.F12 Then
            e.Handled = True
            MostrarAbiertas()
        End If

    End Sub


    Private Sub frmPOS2018_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' CongelaNotas runs on every repaint of the form except while Editar is set.
        If Editar Then Exit Sub
        CongelaNotas()


    End Sub


End Class
