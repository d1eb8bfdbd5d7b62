Imports clsPOS.modPOS
Imports clsConexiones
Imports clsMensaje
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

#Region "Lineas"

    Private Sub ComienzanLineas()
        Dim drLinea As DataRow
        Dim oConx As New clsConexiones.clsConexiones
        Dim dtTabla As New DataTable
        Dim strLinea As String
        Dim strImagen As String
        Dim intIndice As Integer
        Dim lngNumLineas As Long
        Dim cnConecta As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection

        oConx.Conexion(cnConecta)
        dtTabla = oConx.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cnConecta)
        cnConecta.Close()

        lngNumLineas = dtTabla.Rows.Count

        ' ReDim takes an upper bound, so these arrays get one slot more than there are rows, and
        ' index i matches row i counted from 0.
        ReDim strCaption(lngNumLineas)
        ReDim strTag(lngNumLineas)

        ReDim oBoton(lngNumLineas)

        ' A Long compared with Nothing tests for zero, so an empty LINEAS table leaves with no
        ' buttons and no catalog.
        If lngNumLineas = Nothing Then
            Exit Sub
        End If

        ' The first row is remembered so that its line's catalog is shown on start.
        strLinea = dtTabla.Rows(0).Item("LINEA")
        strImagen = dtTabla.Rows(0).Item("IMAGEN")

        intIndice = 0

        For Each drLinea In dtTabla.Rows

            ReDim Preserve ImagenLinea(intIndice)
            ImagenLinea(intIndice) = drLinea.Item("IMAGEN")

            strCaption(intIndice) = drLinea.Item("LINEA")

            strTag(intIndice) = drLinea.Item("LINEA")

            ' BotonDinamico reads strTag, strCaption and ImagenLinea at this index, so they must
            ' be filled before the call.
            BotonDinamico(intIndice)
            intIndice = intIndice + 1
        Next

        CargaVerdura(strLinea, strImagen)


    End Sub

    Private Sub BotonDinamico(intIndice As Integer)
        Dim ntamaño As Integer
        Cont = intIndice
        ntamaño = 82
        intLeft = 2

        oBoton(intIndice) = New Button()
        oBoton(intIndice).Width = btnMuestra.Width
        oBoton(intIndice).Height = ntamaño
        ' intTop is not reset here, so each call places its button 83 pixels below the previous
        ' one.
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' The image is loaded only when the "bn.png" file exists; otherwise the button shows text
        ' only.
        If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" + ImagenLinea(intIndice) + "bn.png") Then
            oBoton(intIndice).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" + ImagenLinea(intIndice) + "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If

        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White

        panelLineas.Controls.Add(oBoton(intIndice))

        If oBoton(intIndice).Text = "SALIR" Then
            oBoton(intIndice).BackColor = Color.Coral
        End If


        ' All line buttons share the Evento handler.
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intTop = intTop + (ntamaño + 1)
    End Sub

    Private Sub TodosBN()
        Dim i As Integer

        For i = 0 To UBound(ImagenLinea)
            If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" + ImagenLinea(i) + "bn.png") Then
                ' The previous image is disposed before it is replaced.
                If oBoton(i).Image IsNot Nothing Then oBoton(i).Image.Dispose()
                oBoton(i).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" + ImagenLinea(i) + "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next

    End Sub
#End Region

#Region "Catalogo"

    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        ' The first line button gets the image without the "bn" suffix, which sets it apart from
        ' the others.
        If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If

        IconoLinea = "1a"
        Grid.Rows.Clear()
        intLeft = Inc

        Dim oConx As New clsConexiones.clsConexiones
        Dim cnConecta As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection
        Dim dtConsulta As DataTable = New DataTable()
        Dim drProduct As DataRow

        Dim Reng As Integer
        Dim Bot As Integer
        Dim NumBotones As Integer


        oConx.Conexion(cnConecta)
        ' Single quotes in the line name are doubled to keep the SQL literal intact, and only
        ' items with NUMLIBRE1 above zero are listed, in NUMLIBRE1 order.
        dtConsulta = oConx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", cnConecta)
        cnConecta.Close()

        ' Sized with the row count as upper bound, so slots 1 to count hold products and slot 0
        ' stays unused.
        ReDim oBotonInv(dtConsulta.Rows.Count)
        ReDim lblPrecios(dtConsulta.Rows.Count)


        ReDim Catalogo(dtConsulta.Rows.Count)

        panelInventario.Controls.Clear()
        Indice = 1

        For Each drProduct In dtConsulta.Rows
            Catalogo(Indice).Codigo = drProduct.Item("CODIGO")
            Catalogo(Indice).Precio1 = drProduct.Item("PRECIO1")
            Catalogo(Indice).Precio2 = drProduct.Item("PRECIO2")
            Catalogo(Indice).Precio3 = drProduct.Item("PRECIO3")
            Catalogo(Indice).Precio4 = drProduct.Item("PRECIO4")
            Catalogo(Indice).Precio5 = drProduct.Item("PRECIO5")
            Catalogo(Indice).Imagen = drProduct.Item("TXTLIBRE1")

            Catalogo(Indice).Descripción = drProduct.Item("DESCRIPCION")
            Catalogo(Indice).SePesa = drProduct.Item("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = drProduct.Item("BOOLLIBRE2")
            Indice += 1
        Next

        Reng = 3
        Bot = 8
        NumBotones = Reng * Bot

        ' With 30 products Indice is 31, so buttons 1 to 24 are made and Inc stops at 25.
        Inc = 1


        'Btn crea botones dinámicos(creador de botones catalogo)

        Do Until (Inc > NumBotones) Or (Inc >= Indice)

            BotonProductos(Inc)

            Inc = Inc + 1

        Loop

        ' With 25 < 31, paging starts at page 0 with UltIndice 25; with 10 products Inc ends at
        ' 11, equal to Indice, and btnSig is left unchanged.
        If Inc < Indice Then
            Pagina = 0
            UltIndice = Inc

            btnSig.Enabled = True

        End If

    End Sub

#End Region

End Class
