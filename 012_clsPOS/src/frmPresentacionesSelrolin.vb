''' <summary>
''' Shows up to six component presentations of the item whose code the caller puts in CodigoPadre
''' before the form loads, each as a button with an image, description, price and content label.
''' Load reads the rows once and fills the button groups in query order. It also keeps each row's
''' content in Arreglo, indexed by button number. Clicking a button copies that group's code,
''' description, price and content into the public fields, sets Ok and closes. The caller reads
''' those fields after the form closes.
''' </summary>
Public Class frmPresentacionesSelrolin
    ''' <summary>
    ''' CodigoPadre is the only input; the rest are results. Ok stays False unless a product button
    ''' was clicked.
    ''' </summary>
    Public CodigoPadre As String, CodigoHijo As String, Descripcion As String
    Public Precio As Double, Ok As Boolean, Contenido As Double
    ''' <summary>
    ''' Indices 0 to 6 exist, but only 1 to 6 are used, so slot n always belongs to button n.
    ''' </summary>
    Dim Arreglo(6) As Double
    Private Sub frmPresentacionesSelrolin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ClassConexiones As New clsConexiones.clsConexiones
        Dim ConexionL As New SqlClient.SqlConnection
        ' The connection is handed to ClassConexiones before the Try, and the Finally below closes
        ' it whatever the query or UI code does.
        ClassConexiones.Conexion(ConexionL)
        Try
        Dim Dt As New DataTable
        Dim row As DataRow

        ' Single quotes in CodigoPadre are doubled so the code stays inside the SQL literal. ORDER
        ' BY NUMLIBRE1 decides which row lands on which button.
        Dt = ClassConexiones.LeerSQL("SELECT        dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.TXTLIBRE1 AS IMAGEN, dbo.INVENTARIO.NUMLIBRE2 AS CONTENIDO FROM dbo.INVENTARIO INNER JOIN dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  " & _
                                     "WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(CodigoPadre, "'", "''") & "'  ORDER BY NUMLIBRE1", ConexionL)

        ' x is 1-based to match button numbers; a seventh row hits Exit For before anything is
        ' stored, so extra rows are dropped.
        Dim x As Integer = 0
        For Each row In Dt.Rows
            x += 1
            If x > 6 Then Exit For
            ' A null or zero content becomes 1, so a row with 12 shows 12 and a row with 0 shows
            ' 1.
            If Not IsDBNull(row("CONTENIDO")) AndAlso row("CONTENIDO") <> 0 Then
                Arreglo(x) = row("CONTENIDO")
            Else
                Arreglo(x) = 1
            End If

            Dim Imagen As String
            ' The image path is AppPath\Imagen\<IMAGEN>.png with separators converted for the
            ' platform; an empty value or a missing file falls back to none.png.
            If Not IsDBNull(row("IMAGEN")) AndAlso row("IMAGEN") <> "" Then
                Imagen = (AppPath() & "\Imagen\" & row("IMAGEN") & ".png").Replace("\", IO.Path.DirectorySeparatorChar)
                If Dir(Imagen) = "" Then Imagen = (AppPath() & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            Else
                Imagen = (AppPath() & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            End If

            ' Groups with no matching row are not touched, so they keep whatever state the
            ' designer gave them.
            Select Case x
                Case 1
                    btn1.Visible = True
                    lbl1.Visible = True
                    lblPrecio1.Visible = True
                    btn1.Tag = row("CODIGOCOMP")

                    lbl1.Text = row("DESCRIPCION")

                    ' Image.FromFile keeps the file open until the image is disposed, which the
                    ' Disposed handler does.
                    btn1.Image = Image.FromFile(Imagen)
                    ' The raw price goes in the label's Tag for the click handler, while the
                    ' visible text is formatted; 1234.5 shows as 1,234.50 under an en-US culture.
                    lbl1.Tag = row("PRECIO1")
                    lblPrecio1.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion1.Visible = True
                    lblPresentacion1.Text = Arreglo(x)

                Case 2
                    btn2.Visible = True
                    lbl2.Visible = True
                    lblPrecio2.Visible = True
                    btn2.Tag = row("CODIGOCOMP")
                    lbl2.Text = row("DESCRIPCION")
                    btn2.Image = Image.FromFile(Imagen)
                    lbl2.Tag = row("PRECIO1")
                    lblPrecio2.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion2.Visible = True
                    lblPresentacion2.Text = Arreglo(x)
                Case 3
                    btn3.Visible = True
                    lbl3.Visible = True
                    lblPrecio3.Visible = True
                    btn3.Tag = row("CODIGOCOMP")
                    lbl3.Text = row("DESCRIPCION")
                    btn3.Image = Image.FromFile(Imagen)
                    lbl3.Tag = row("PRECIO1")
                    lblPrecio3.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion3.Visible = True
                    lblPresentacion3.Text = Arreglo(x)

                Case 4
                    btn4.Visible = True
                    lbl4.Visible = True
                    lblPrecio4.Visible = True
                    btn4.Tag = row("CODIGOCOMP")
                    lbl4.Text = row("DESCRIPCION")
                    btn4.Image = Image.FromFile(Imagen)
                    lbl4.Tag = row("PRECIO1")
                    lblPrecio4.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion4.Visible = True
                    lblPresentacion4.Text = Arreglo(x)
                Case 5
                    btn5.Visible = True
                    lbl5.Visible = True
                    lblPrecio5.Visible = True
                    btn5.Tag = row("CODIGOCOMP")
                    lbl5.Text = row("DESCRIPCION")
                    btn5.Image = Image.FromFile(Imagen)
                    lbl5.Tag = row("PRECIO1")
                    lblPrecio5.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion5.Visible = True
                    lblPresentacion5.Text = Arreglo(x)
                Case 6
                    btn6.Visible = True
                    lbl6.Visible = True
                    lblPrecio6.Visible = True
                    btn6.Tag = row("CODIGOCOMP")
                    lbl6.Text = row("DESCRIPCION")
                    btn6.Image = Image.FromFile(Imagen)
                    lbl6.Tag = row("PRECIO1")

                    lblPrecio6.Text = Format(row("PRECIO1"), "#,##0.00")
                    lblPresentacion6.Visible = True
                    lblPresentacion6.Text = Arreglo(x)
            End Select

        Next

        Finally
            ' There is no Catch, so a failing query or missing image file still closes the
            ' connection but propagates out of Load.
            ConexionL.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Releases the images opened by Image.FromFile; buttons never filled have no image and are
    ''' skipped.
    ''' </summary>
    Private Sub frmPresentacionesSelrolin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If btn1.Image IsNot Nothing Then btn1.Image.Dispose()
        If btn2.Image IsNot Nothing Then btn2.Image.Dispose()
        If btn3.Image IsNot Nothing Then btn3.Image.Dispose()
        If btn4.Image IsNot Nothing Then btn4.Image.Dispose()
        If btn5.Image IsNot Nothing Then btn5.Image.Dispose()
        If btn6.Image IsNot Nothing Then btn6.Image.Dispose()
    End Sub
    ''' <summary>
    ''' Closing here leaves Ok False, which tells the caller nothing was chosen.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Precio comes from Val on the Tag, so it parses the stored price back to a number, and a
    ''' non-numeric value gives 0. Contenido uses the same slot that Load filled for this button.
    ''' </summary>
    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        Ok = True
        CodigoHijo = btn1.Tag
        Descripcion = lbl1.Text
        Precio = Val(lbl1.Tag)
        Contenido = Arreglo(1)
        Close()
    End Sub

    ''' <summary>
    ''' Same as button 1, reading group 2 and Arreglo(2).
    ''' </summary>
    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        Ok = True
        CodigoHijo = btn2.Tag
        Descripcion = lbl2.Text
        Precio = Val(lbl2.Tag)
        Contenido = Arreglo(2)
        Close()
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        Ok = True
        CodigoHijo = btn3.Tag
        Descripcion = lbl3.Text
        Precio = Val(lbl3.Tag)
        Contenido = Arreglo(3)
        Close()
    End Sub

    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        Ok = True
        CodigoHijo = btn4.Tag
        Descripcion = lbl4.Text
        Precio = Val(lbl4.Tag)
        Contenido = Arreglo(4)

        Close()
    End Sub

    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        Ok = True
        CodigoHijo = btn5.Tag
        Descripcion = lbl5.Text
        Precio = Val(lbl5.Tag)
        Contenido = Arreglo(5)

        Close()
    End Sub

    ''' <summary>
    ''' Same pattern for the last group; Arreglo(6) is the top index the array allows.
    ''' </summary>
    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        Ok = True
        CodigoHijo = btn6.Tag
        Descripcion = lbl6.Text
        Precio = Val(lbl6.Tag)
        Contenido = Arreglo(6)
        Close()
    End Sub
End Class
