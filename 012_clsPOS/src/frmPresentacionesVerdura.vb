''' <summary>
''' A picker dialog for the presentations of one parent product. On load it queries the
''' PRESENTACIONES/INVENTARIO join for CodigoPadre, so the caller must set that field before the
''' form loads. Each of the first six rows fills one button/label pair, in query order, and a
''' matching Precios slot. Clicking a product button copies that slot, the button's code and the
''' label's description into the public fields, sets Ok and closes. The caller reads those fields
''' afterwards. Closing through btnClose leaves Ok False. The Disposed handler releases the button
''' images loaded from disk.
''' </summary>
Public Class frmPresentacionesVerdura
    Public CodigoPadre As String
    Public CodigoHijo As String
    Public Descripcion As String
    Public SePesa As Boolean
    Public Precio1 As Double
    Public Precio2 As Double
    Public Precio3 As Double
    Public Precio4 As Double
    Public Precio5 As Double
    ''' <summary>
    ''' Ok is set to True only in the six product click handlers, so a False value after the dialog
    ''' closes means no product was picked.
    ''' </summary>
    Public Ok As Boolean
    ''' <summary>
    ''' Declared with upper bound 6, so it has indexes 0 to 6. Only slots 1 to 6 are written, each
    ''' matching the button with the same number. Slot 0 stays unused.
    ''' </summary>
    Private Precios(6) As sPrecios

    ''' <summary>
    ''' Holds the five price tiers and the weigh flag for one button, since only the code,
    ''' description and first price are stored on the controls.
    ''' </summary>
    Private Structure sPrecios
        Dim Precio1 As Double
        Dim Precio2 As Double
        Dim Precio3 As Double
        Dim Precio4 As Double
        Dim Precio5 As Double
        Dim Sepesa As Boolean
    End Structure

    Private Sub frmPresentacionBebida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Conx As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        ' Cnx is prepared by Conexion and then passed to LeerSQL. The Finally block below closes
        ' it.
        Conx.Conexion(Cnx)
        Dim Dc As DataRow
        Dim Dt As New DataTable
        ' Single quotes in CodigoPadre are doubled before being placed in the literal, so A'B is
        ' sent as A''B. ORDER BY NUMLIBRE1 decides which row lands on which button.
        Dt = Conx.LeerSQL("SELECT        dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.PRECIO3, " &
                          "dbo.INVENTARIO.PRECIO4, dbo.INVENTARIO.PRECIO5, " &
                          " dbo.INVENTARIO.TXTLIBRE1 AS IMAGEN, dbo.INVENTARIO.BOOLLIBRE1 AS SEPESA FROM dbo.INVENTARIO INNER JOIN dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " &
                          " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(CodigoPadre, "'", "''") & "'  ORDER BY NUMLIBRE1", Cnx)
        ' A 1-based row counter. It picks the button slot inside the loop, and after the loop it
        ' equals the row count, which drives the form height.
        Dim Registro As Integer = 0
        Dim Imagen As String
        Try
        For Each Dc In Dt.Rows
            Registro += 1
            ' A null or empty image name, or a file that Dir cannot find, falls back to none.png
            ' in the same Imagen folder.
            If Not IsDBNull(Dc("IMAGEN")) AndAlso Dc("IMAGEN") <> "" Then
                ' Backslashes are swapped for the platform's directory separator, so the same path
                ' works where the separator differs.
                Imagen = (AppPath() & "\Imagen\" & Dc("IMAGEN") & ".png").Replace("\", IO.Path.DirectorySeparatorChar)
                If Dir(Imagen) = "" Then
                    Imagen = (AppPath() & "\Imagen\" & "none.png").Replace("\", IO.Path.DirectorySeparatorChar)
                End If
            Else
                Imagen = (AppPath() & "\Imagen\" & "none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            End If
            ' Rows after the sixth still increment Registro but match no case, so they are
            ' silently ignored.
            Select Case Registro
                Case 1
                    btn1.Visible = True
                    lbl1.Visible = True
                    btn1.Tag = Dc("CODIGOCOMP")
                    lbl1.Text = Dc("DESCRIPCION")
                    ' Image.FromFile keeps the file open while the image lives, which is why the
                    ' Disposed handler disposes each button image.
                    btn1.Image = Image.FromFile(Imagen)
                    ' The label's Tag carries the first price. The click handlers read prices from
                    ' Precios instead.
                    lbl1.Tag = Dc("PRECIO1")
                    Precios(1).Precio1 = Dc("PRECIO1")
                    Precios(1).Precio2 = Dc("PRECIO2")
                    Precios(1).Precio3 = Dc("PRECIO3")
                    Precios(1).Precio4 = Dc("PRECIO4")
                    Precios(1).Precio5 = Dc("PRECIO5")
                    Precios(1).Sepesa = Dc("SEPESA")
                Case 2
                    btn2.Visible = True
                    lbl2.Visible = True
                    btn2.Tag = Dc("CODIGOCOMP")
                    lbl2.Text = Dc("DESCRIPCION")
                    btn2.Image = Image.FromFile(Imagen)
                    lbl2.Tag = Dc("PRECIO1")
                    Precios(2).Precio1 = Dc("PRECIO1")
                    Precios(2).Precio2 = Dc("PRECIO2")
                    Precios(2).Precio3 = Dc("PRECIO3")
                    Precios(2).Precio4 = Dc("PRECIO4")
                    Precios(2).Precio5 = Dc("PRECIO5")
                    Precios(2).Sepesa = Dc("SEPESA")

                Case 3
                    btn3.Visible = True
                    lbl3.Visible = True
                    btn3.Tag = Dc("CODIGOCOMP")
                    lbl3.Text = Dc("DESCRIPCION")
                    btn3.Image = Image.FromFile(Imagen)
                    lbl3.Tag = Dc("PRECIO1")
                    Precios(3).Precio1 = Dc("PRECIO1")
                    Precios(3).Precio2 = Dc("PRECIO2")
                    Precios(3).Precio3 = Dc("PRECIO3")
                    Precios(3).Precio4 = Dc("PRECIO4")
                    Precios(3).Precio5 = Dc("PRECIO5")
                    Precios(3).Sepesa = Dc("SEPESA")
                Case 4
                    btn4.Visible = True
                    lbl4.Visible = True
                    btn4.Tag = Dc("CODIGOCOMP")
                    lbl4.Text = Dc("DESCRIPCION")
                    btn4.Image = Image.FromFile(Imagen)
                    lbl4.Tag = Dc("PRECIO1")
                    Precios(4).Precio1 = Dc("PRECIO1")
                    Precios(4).Precio2 = Dc("PRECIO2")
                    Precios(4).Precio3 = Dc("PRECIO3")
                    Precios(4).Precio4 = Dc("PRECIO4")
                    Precios(4).Precio5 = Dc("PRECIO5")
                    Precios(4).Sepesa = Dc("SEPESA")
                Case 5
                    btn5.Visible = True
                    lbl5.Visible = True
                    btn5.Tag = Dc("CODIGOCOMP")
                    lbl5.Text = Dc("DESCRIPCION")
                    btn5.Image = Image.FromFile(Imagen)
                    lbl5.Tag = Dc("PRECIO1")
                    Precios(5).Precio1 = Dc("PRECIO1")
                    Precios(5).Precio2 = Dc("PRECIO2")
                    Precios(5).Precio3 = Dc("PRECIO3")
                    Precios(5).Precio4 = Dc("PRECIO4")
                    Precios(5).Precio5 = Dc("PRECIO5")
                    Precios(5).Sepesa = Dc("SEPESA")
                Case 6
                    btn6.Visible = True
                    lbl6.Visible = True
                    btn6.Tag = Dc("CODIGOCOMP")
                    lbl6.Text = Dc("DESCRIPCION")
                    btn6.Image = Image.FromFile(Imagen)
                    lbl6.Tag = Dc("PRECIO1")
                    Precios(6).Precio1 = Dc("PRECIO1")
                    Precios(6).Precio2 = Dc("PRECIO2")
                    Precios(6).Precio3 = Dc("PRECIO3")
                    Precios(6).Precio4 = Dc("PRECIO4")
                    Precios(6).Precio5 = Dc("PRECIO5")
                    Precios(6).Sepesa = Dc("SEPESA")
            End Select

        Next
        Finally
            ' The connection is closed even if a row conversion or image load throws inside the
            ' loop.
            Cnx.Close()
        End Try
        ' Each extra row adds 90 pixels, starting from 275 for two rows; for example, three rows
        ' give 365. One row, no rows, or six or more keep the designer height.
        If Registro = 2 Then
            Me.Height = 275
        ElseIf Registro = 3 Then
            Me.Height = 365
        ElseIf Registro = 4 Then
            Me.Height = 455
        ElseIf Registro = 5 Then
            Me.Height = 545
        End If
    End Sub

    ''' <summary>
    ''' Frees the images assigned during load. The Nothing check skips buttons that never received
    ''' one.
    ''' </summary>
    Private Sub frmPresentacionesVerdura_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If btn1.Image IsNot Nothing Then btn1.Image.Dispose()
        If btn2.Image IsNot Nothing Then btn2.Image.Dispose()
        If btn3.Image IsNot Nothing Then btn3.Image.Dispose()
        If btn4.Image IsNot Nothing Then btn4.Image.Dispose()
        If btn5.Image IsNot Nothing Then btn5.Image.Dispose()
        If btn6.Image IsNot Nothing Then btn6.Image.Dispose()
    End Sub

    ''' <summary>
    ''' Closing here leaves Ok False and the output fields at whatever values they already held.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Publishes slot 1, which was filled from the first query row. CodigoHijo comes from the
    ''' button's Tag, which holds CODIGOCOMP.
    ''' </summary>
    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        Ok = True
        CodigoHijo = btn1.Tag
        Descripcion = lbl1.Text
        Precio1 = Precios(1).Precio1
        Precio2 = Precios(1).Precio2
        Precio3 = Precios(1).Precio3
        Precio4 = Precios(1).Precio4
        Precio5 = Precios(1).Precio5
        SePesa = Precios(1).Sepesa
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as btn1, using slot 2 and the second row's controls.
    ''' </summary>
    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        Ok = True
        CodigoHijo = btn2.Tag
        Descripcion = lbl2.Text
        Precio1 = Precios(2).Precio1
        Precio2 = Precios(2).Precio2
        Precio3 = Precios(2).Precio3
        Precio4 = Precios(2).Precio4
        Precio5 = Precios(2).Precio5
        SePesa = Precios(2).Sepesa
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as btn1, using slot 3 from the third row.
    ''' </summary>
    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        Ok = True
        CodigoHijo = btn3.Tag
        Descripcion = lbl3.Text
        Precio1 = Precios(3).Precio1
        Precio2 = Precios(3).Precio2
        Precio3 = Precios(3).Precio3
        Precio4 = Precios(3).Precio4
        Precio5 = Precios(3).Precio5
        SePesa = Precios(3).Sepesa
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as btn1, using slot 4 from the fourth row.
    ''' </summary>
    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        Ok = True
        CodigoHijo = btn4.Tag
        Descripcion = lbl4.Text
        Precio1 = Precios(4).Precio1
        Precio2 = Precios(4).Precio2
        Precio3 = Precios(4).Precio3
        Precio4 = Precios(4).Precio4
        Precio5 = Precios(4).Precio5
        SePesa = Precios(4).Sepesa
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as btn1, using slot 5 from the fifth row.
    ''' </summary>
    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        Ok = True
        CodigoHijo = btn5.Tag
        Descripcion = lbl5.Text
        Precio1 = Precios(5).Precio1
        Precio2 = Precios(5).Precio2
        Precio3 = Precios(5).Precio3
        Precio4 = Precios(5).Precio4
        Precio5 = Precios(5).Precio5
        SePesa = Precios(5).Sepesa
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as btn1, using slot 6 from the sixth row, the last one this form displays.
    ''' </summary>
    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        Ok = True
        CodigoHijo = btn6.Tag
        Descripcion = lbl6.Text
        Precio1 = Precios(6).Precio1
        Precio2 = Precios(6).Precio2
        Precio3 = Precios(6).Precio3
        Precio4 = Precios(6).Precio4
        Precio5 = Precios(6).Precio5
        SePesa = Precios(6).Sepesa
        Me.Close()
    End Sub
End Class
