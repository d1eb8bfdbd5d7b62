''' <summary>
''' A picker dialog for the presentations of one parent inventory item. The caller sets CodigoPadre
''' before showing it. On load it reads the presentations joined to their inventory rows and fills
''' up to six button/label pairs: the code goes in the button Tag, the description in the label
''' text, the price in the label Tag, and a PNG image on the button. Clicking a filled button copies
''' that pair's values into CodigoHijo, Descripcion and Precio, sets Ok and closes the form.
''' Disposing the form releases the loaded images.
''' </summary>
Public Class frmPresentacionBebida
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Public CodigoPadre As String
    Public CodigoHijo As String
    Public Descripcion As String
    Public Precio As Double
    ''' <summary>
    ''' Set True only by a slot click; closing through btnClose leaves it at its prior value, False
    ''' on a new form.
    ''' </summary>
    Public Ok As Boolean

    Private Sub frmPresentacionBebida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Conexiones.Conexion(cn)
        Dim file As String

        Dim dt As New DataTable
        ' Each single quote in CodigoPadre is doubled so it stays inside the string literal. Rows
        ' come ordered by NUMLIBRE1, and that order decides which slot each presentation fills.
        dt = Conexiones.LeerSQL("SELECT        dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.TXTLIBRE1 AS IMAGEN FROM dbo.INVENTARIO INNER JOIN dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(CodigoPadre, "'", "''") & "'  ORDER BY NUMLIBRE1", cn)
        ' One-based row counter that picks the slot. Rows after the sixth match no Case and are
        ' skipped, and slots with no row are left as the designer set them.
        Dim I As Integer = 0
        Try
        For Each R As DataRow In dt.Rows
            I += 1
            ' An IMAGEN that is null or empty falls back to none.png.
            If Not IsDBNull(R.Item("IMAGEN")) AndAlso R.Item("IMAGEN") <> "" Then
                ' Backslashes are swapped for the platform separator so the path also resolves
                ' where the separator is not a backslash.
                file = (AppPath() & "\Imagen\" & R.Item("IMAGEN") & ".png").Replace("\", IO.Path.DirectorySeparatorChar)
                ' Dir returns an empty string when the named PNG does not exist, so a missing
                ' image also falls back to none.png.
                If Dir(file, FileAttribute.Normal) = "" Then file = (AppPath() & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            Else
                file = (AppPath() & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            End If

            Select Case I
                Case 1
                    btn1.Visible = True
                    lbl1.Visible = True
                    btn1.Tag = R.Item("CODIGOCOMP")
                    lbl1.Text = R.Item("DESCRIPCION")
                    btn1.Image = Image.FromFile(file)
                    ' The price is kept in the label Tag and turned back into a Double by Val when
                    ' the slot is clicked.
                    lbl1.Tag = R.Item("PRECIO1")
                Case 2
                    btn2.Visible = True
                    lbl2.Visible = True
                    btn2.Tag = R.Item("CODIGOCOMP")
                    lbl2.Text = R.Item("DESCRIPCION")
                    btn2.Image = Image.FromFile(file)
                    lbl2.Tag = R.Item("PRECIO1")
                Case 3
                    btn3.Visible = True
                    lbl3.Visible = True
                    btn3.Tag = R.Item("CODIGOCOMP")
                    lbl3.Text = R.Item("DESCRIPCION")
                    btn3.Image = Image.FromFile(file)
                    lbl3.Tag = R.Item("PRECIO1")
                Case 4
                    btn4.Visible = True
                    lbl4.Visible = True
                    btn4.Tag = R.Item("CODIGOCOMP")
                    lbl4.Text = R.Item("DESCRIPCION")
                    btn4.Image = Image.FromFile(file)
                    lbl4.Tag = R.Item("PRECIO1")
                Case 5
                    btn5.Visible = True
                    lbl5.Visible = True
                    btn5.Tag = R.Item("CODIGOCOMP")
                    lbl5.Text = R.Item("DESCRIPCION")
                    btn5.Image = Image.FromFile(file)
                    lbl5.Tag = R.Item("PRECIO1")
                Case 6
                    btn6.Visible = True
                    lbl6.Visible = True
                    btn6.Tag = R.Item("CODIGOCOMP")
                    lbl6.Text = R.Item("DESCRIPCION")
                    btn6.Image = Image.FromFile(file)
                    lbl6.Tag = R.Item("PRECIO1")
            End Select
        Next
        Finally
            ' Runs even if Image.FromFile throws, so the connection from Conexiones.Conexion is
            ' closed on every path.
            cn.Close()
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closes without setting Ok, which tells the caller nothing was picked.
        Me.Close()
    End Sub

    Private Sub frmPresentacionBebida_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Image.FromFile keeps its source file open until the image is disposed, so each loaded
        ' button image is released here.
        If btn1.Image IsNot Nothing Then btn1.Image.Dispose()
        If btn2.Image IsNot Nothing Then btn2.Image.Dispose()
        If btn3.Image IsNot Nothing Then btn3.Image.Dispose()
        If btn4.Image IsNot Nothing Then btn4.Image.Dispose()
        If btn5.Image IsNot Nothing Then btn5.Image.Dispose()
        If btn6.Image IsNot Nothing Then btn6.Image.Dispose()
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        ' Ok is set first, then the slot's code, description and price are copied before Close
        ' returns control to the caller.
        Ok = True
        CodigoHijo = btn1.Tag
        Descripcion = lbl1.Text
        Precio = Val(lbl1.Tag)
        Me.Close()
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        Ok = True
        CodigoHijo = btn2.Tag
        Descripcion = lbl2.Text
        Precio = Val(lbl2.Tag)
        Me.Close()
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        Ok = True
        CodigoHijo = btn3.Tag
        Descripcion = lbl3.Text
        Precio = Val(lbl3.Tag)
        Me.Close()
    End Sub

    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        Ok = True
        CodigoHijo = btn4.Tag
        Descripcion = lbl4.Text
        Precio = Val(lbl4.Tag)
        Me.Close()
    End Sub

    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        Ok = True
        CodigoHijo = btn5.Tag
        Descripcion = lbl5.Text
        Precio = Val(lbl5.Tag)
        Me.Close()
    End Sub

    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        Ok = True
        CodigoHijo = btn6.Tag
        Descripcion = lbl6.Text
        Precio = Val(lbl6.Tag)
        Me.Close()
    End Sub
End Class
