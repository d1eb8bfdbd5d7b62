Public Class frmExtrasBebidas
    ''' <summary>
    ''' Result flag for the caller. It is set to False when the close button is used and to True
    ''' only when the selection is accepted, so the caller can tell a confirmed pick from a cancel.
    ''' </summary>
    Public Ok As Boolean
    Public Total As Double
    Public CodigoPadre As String
    Public CodigoHijo As String
    Public Descripcion As String
    Public Precio As Double
    Public Hasta As Integer
    ''' <summary>
    ''' Maximum number of extras the user may pick. It becomes the progress bar maximum on load, and
    ''' every pick handler refuses new picks once Cuantos reaches it.
    ''' </summary>
    Public LlegarA As Integer
    ''' <summary>
    ''' Count of picked extras, which is also the highest filled index in Codigos. Pick handlers
    ''' raise it before writing, so the first pick lands in slot 1 and slot 0 is never used.
    ''' </summary>
    Dim Cuantos As Integer = 0
    ''' <summary>
    ''' Output codes for slots 1 to 10, filled by the accept handler. A slot whose display button is
    ''' hidden keeps its prior value, which is "" unless the caller set something else before
    ''' showing the form.
    ''' </summary>
    Public Codigo1 As String = ""
    Public Codigo2 As String = ""
    Public Codigo3 As String = ""
    Public Codigo4 As String = ""
    Public Codigo5 As String = ""
    Public Codigo6 As String = ""
    Public Codigo7 As String = ""
    Public Codigo8 As String = ""
    Public Codigo9 As String = ""
    Public Codigo10 As String = ""
    ''' <summary>
    ''' Output descriptions that match Codigo1..Codigo10 slot by slot, filled under the same
    ''' visibility rule.
    ''' </summary>
    Public Descripcion1 As String = ""
    Public Descripcion2 As String = ""
    Public Descripcion3 As String = ""
    Public Descripcion4 As String = ""
    Public Descripcion5 As String = ""
    Public Descripcion6 As String = ""
    Public Descripcion7 As String = ""
    Public Descripcion8 As String = ""
    Public Descripcion9 As String = ""
    Public Descripcion10 As String = ""


    ''' <summary>
    ''' One picked extra: its inventory code, the description shown to the user, and the resolved
    ''' image path used to redraw its slot.
    ''' </summary>
    Private Structure sCodigos
        Dim Codigo As String
        Dim Descripcion As String
        Dim Imagen As String
    End Structure

    ''' <summary>
    ''' Bounds 0 to 10 give eleven entries, but only indexes 1 to 10 are read or written, each
    ''' matching the btnExtraN, lblExtraN and btnDelExtraN controls with the same number.
    ''' </summary>
    Dim Codigos(10) As sCodigos


    ''' <summary>
    ''' Cancels: Ok goes False and the form closes without copying any picks into the public
    ''' outputs.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the extras linked to CodigoPadre and binds the first six of them to the btn1..btn6 and
    ''' lbl1..lbl6 choice controls. CodigoPadre and LlegarA must be set before the form loads.
    ''' </summary>
    Private Sub frmArmado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The bar counts picks from 0 up to LlegarA. Cuantos never goes above LlegarA, so later
        ' assignments of Cuantos to Value stay in range.
        PBar.Maximum = LlegarA
        PBar.Value = 0

        ' The helper fills cn through Conexion, and LeerSQL runs the query on it. The Finally
        ' block below closes cn whether the query or an image load throws.
        Dim cnCAMBIOLEY As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        cnCAMBIOLEY.Conexion(cn)
        Try

        Dim Reader As DataRow
        Dim dt As New DataTable


        ' Joins EXTRAS to INVENTARIO to get each child item's description, price and image name
        ' (TXTLIBRE1). Single quotes in CodigoPadre are doubled so the literal stays intact. Rows
        ' come sorted by description, so btn1 holds the alphabetically first extra.
        dt = cnCAMBIOLEY.LeerSQL("SELECT        dbo.EXTRAS.CANTIDAD, dbo.EXTRAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1," & _
                   "  dbo.INVENTARIO.TXTLIBRE1 AS IMAGEN " & _
                        " FROM dbo.INVENTARIO INNER JOIN dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGO " & _
                        " WHERE dbo.EXTRAS.CODIGOPADRE = '" & Replace(CodigoPadre, "'", "''") & "' ORDER BY INVENTARIO.DESCRIPCION", cn)

        ' Position of the current row, 1 based. It picks which button and label pair the row is
        ' bound to.
        Dim Extras As Integer = 0

        For Each Reader In dt.Rows
            Extras = Extras + 1
            Dim ImagenPath As String
            ' Resolves the image file. A blank IMAGEN, or a name whose .png file Dir cannot find,
            ' falls back to none.png. The backslashes are swapped for the platform separator so
            ' the same path also works outside Windows.
            If Reader("IMAGEN").ToString() <> "" Then
                ImagenPath = (modPOS.AppPath & "\Imagen\" & Reader("IMAGEN") & ".png").Replace("\", IO.Path.DirectorySeparatorChar)
                If Dir(ImagenPath) = "" Then
                    ImagenPath = (modPOS.AppPath & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
                End If
            Else
                ImagenPath = (modPOS.AppPath & "\Imagen\none.png").Replace("\", IO.Path.DirectorySeparatorChar)
            End If

            ' Only positions 1 to 6 have controls. Rows from the seventh on are still counted but
            ' match no Case, so they never appear. Choice controls for positions with no row keep
            ' their designer visibility.
            Select Case Extras
                Case 1
                    btn1.Visible = True
                    lbl1.Visible = True
                    ' The button Tag carries the inventory code and the label Tag the resolved
                    ' image path. The pick handlers read both back when the button is clicked,
                    ' together with the label text.
                    btn1.Tag = Reader("CODIGO")
                    lbl1.Text = Reader("DESCRIPCION")
                    btn1.Image = Image.FromFile(ImagenPath)
                    lbl1.Tag = ImagenPath
                Case 2
                    btn2.Visible = True
                    lbl2.Visible = True
                    btn2.Tag = Reader("CODIGO")
                    lbl2.Text = Reader("DESCRIPCION")
                    btn2.Image = Image.FromFile(ImagenPath)
                    lbl2.Tag = ImagenPath
                Case 3
                    btn3.Visible = True
                    lbl3.Visible = True
                    btn3.Tag = Reader("CODIGO")
                    lbl3.Text = Reader("DESCRIPCION")
                    btn3.Image = Image.FromFile(ImagenPath)
                    lbl3.Tag = ImagenPath
                Case 4
                    btn4.Visible = True
                    lbl4.Visible = True
                    btn4.Tag = Reader("CODIGO")
                    lbl4.Text = Reader("DESCRIPCION")
                    btn4.Image = Image.FromFile(ImagenPath)
                    lbl4.Tag = ImagenPath
                Case 5
                    btn5.Visible = True
                    lbl5.Visible = True
                    btn5.Tag = Reader("CODIGO")
                    lbl5.Text = Reader("DESCRIPCION")
                    btn5.Image = Image.FromFile(ImagenPath)
                    lbl5.Tag = ImagenPath
                Case 6
                    btn6.Visible = True
                    lbl6.Visible = True
                    btn6.Tag = Reader("CODIGO")
                    lbl6.Text = Reader("DESCRIPCION")
                    btn6.Image = Image.FromFile(ImagenPath)
                    lbl6.Tag = ImagenPath
            End Select

        Next
        Finally
        cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the bar to the current pick count. Actualizar and Borrar do the same step inline.
    ''' </summary>
    Private Sub Avanza()
        PBar.Value = Cuantos
    End Sub

    ''' <summary>
    ''' Appends the extra shown on btn1 as the next pick. The same item may be picked more than
    ''' once, up to the limit. For example, with LlegarA = 3, clicking btn2 then btn1 fills slots 1
    ''' and 2 and sets the bar to 2. A third click fills slot 3, and further clicks do nothing.
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            ' Cuantos was already incremented, so this writes the new last slot. Slot numbering
            ' therefore stays contiguous from 1.
            Codigos(Cuantos).Codigo = btn1.Tag
            Codigos(Cuantos).Descripcion = lbl1.Text
            Codigos(Cuantos).Imagen = lbl1.Tag
            Actualizar()
        End If
    End Sub
    ''' <summary>
    ''' Same append logic as btn1_Click, reading btn2 and lbl2. Handlers btn3 to btn6 repeat it for
    ''' their own controls.
    ''' </summary>
    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            Codigos(Cuantos).Codigo = btn2.Tag
            Codigos(Cuantos).Descripcion = lbl2.Text
            Codigos(Cuantos).Imagen = lbl2.Tag
            Actualizar()
        End If
    End Sub
    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            Codigos(Cuantos).Codigo = btn3.Tag
            Codigos(Cuantos).Descripcion = lbl3.Text
            Codigos(Cuantos).Imagen = lbl3.Tag
            Actualizar()
        End If
    End Sub
    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            Codigos(Cuantos).Codigo = btn4.Tag
            Codigos(Cuantos).Descripcion = lbl4.Text
            Codigos(Cuantos).Imagen = lbl4.Tag
            Actualizar()
        End If
    End Sub
    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            Codigos(Cuantos).Codigo = btn5.Tag
            Codigos(Cuantos).Descripcion = lbl5.Text
            Codigos(Cuantos).Imagen = lbl5.Tag
            Actualizar()
        End If
    End Sub
    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        If Cuantos < LlegarA Then
            Cuantos = Cuantos + 1
            Codigos(Cuantos).Codigo = btn6.Tag
            Codigos(Cuantos).Descripcion = lbl6.Text
            Codigos(Cuantos).Imagen = lbl6.Tag
            Actualizar()
        End If
    End Sub

    ''' <summary>
    ''' Each delete button removes the pick in its own slot. Borrar shifts later picks down to close
    ''' the gap.
    ''' </summary>
    Private Sub btnDelExtra1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra1.Click
        Borrar(1)
    End Sub

    Private Sub btnDelExtra2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra2.Click
        Borrar(2)
    End Sub

    Private Sub btnDelExtra3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra3.Click
        Borrar(3)
    End Sub

    Private Sub btnDelExtra4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra4.Click
        Borrar(4)
    End Sub

    Private Sub btnDelExtra5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra5.Click
        Borrar(5)
    End Sub

    Private Sub btnDelExtra6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra6.Click
        Borrar(6)
    End Sub

    Private Sub btnDelExtra7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra7.Click
        Borrar(7)
    End Sub

    Private Sub btnDelExtra8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra8.Click
        Borrar(8)
    End Sub

    Private Sub btnDelExtra9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra9.Click
        Borrar(9)
    End Sub

    Private Sub btnDelExtra10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtra10.Click
        Borrar(10)
    End Sub

    ''' <summary>
    ''' Redraws slots 1 through Cuantos from Codigos. A slot with a code shows its button, label and
    ''' delete button. A slot whose code is empty or Nothing is hidden, because Nothing compares
    ''' equal to "" in VB string comparison.
    ''' </summary>
    Private Sub Actualizar()
        ' Slots above Cuantos are not visited. Borrar relies on calling this method before it
        ' lowers Cuantos, so the slot emptied by the shift is still inside the loop and gets
        ' hidden.
        For Cual As Integer = 1 To Cuantos
            Select Case Cual
                Case 1

                    If Codigos(1).Codigo <> "" Then
                        btnExtra1.Visible = True
                        lblExtra1.Text = Codigos(Cual).Descripcion
                        lblExtra1.Visible = True
                        btnDelExtra1.Visible = True
                        ' The old image is kept until the new one is assigned and then disposed.
                        ' Image.FromFile holds the file and a GDI+ bitmap until disposal, so
                        ' without this each redraw would leak one image per visible slot.
                        Dim Anterior As Image = btnExtra1.Image
                        btnExtra1.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra1.Visible = False
                        lblExtra1.Text = ""
                        lblExtra1.Visible = False
                        btnDelExtra1.Visible = False
                    End If


                Case 2

                    If Codigos(2).Codigo <> "" Then
                        btnExtra2.Visible = True
                        lblExtra2.Text = Codigos(Cual).Descripcion
                        lblExtra2.Visible = True
                        btnDelExtra2.Visible = True
                        Dim Anterior As Image = btnExtra2.Image
                        btnExtra2.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra2.Visible = False
                        lblExtra2.Text = ""
                        lblExtra2.Visible = False
                        btnDelExtra2.Visible = False
                    End If


                Case 3

                    If Codigos(3).Codigo <> "" Then
                        btnExtra3.Visible = True
                        lblExtra3.Text = Codigos(Cual).Descripcion
                        lblExtra3.Visible = True
                        btnDelExtra3.Visible = True
                        Dim Anterior As Image = btnExtra3.Image
                        btnExtra3.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra3.Visible = False
                        lblExtra3.Text = ""
                        lblExtra3.Visible = False
                        btnDelExtra3.Visible = False
                    End If


                Case 4

                    If Codigos(4).Codigo <> "" Then
                        btnExtra4.Visible = True
                        lblExtra4.Text = Codigos(Cual).Descripcion
                        lblExtra4.Visible = True
                        btnDelExtra4.Visible = True
                        Dim Anterior As Image = btnExtra4.Image
                        btnExtra4.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra4.Visible = False
                        lblExtra4.Text = ""
                        lblExtra4.Visible = False
                        btnDelExtra4.Visible = False
                    End If


                Case 5

                    If Codigos(5).Codigo <> "" Then
                        btnExtra5.Visible = True
                        lblExtra5.Text = Codigos(Cual).Descripcion
                        lblExtra5.Visible = True
                        btnDelExtra5.Visible = True
                        Dim Anterior As Image = btnExtra5.Image
                        btnExtra5.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra5.Visible = False
                        lblExtra5.Text = ""
                        lblExtra5.Visible = False
                        btnDelExtra5.Visible = False
                    End If


                Case 6

                    If Codigos(6).Codigo <> "" Then
                        btnExtra6.Visible = True
                        lblExtra6.Text = Codigos(Cual).Descripcion
                        lblExtra6.Visible = True
                        btnDelExtra6.Visible = True
                        Dim Anterior As Image = btnExtra6.Image
                        btnExtra6.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra6.Visible = False
                        lblExtra6.Text = ""
                        lblExtra6.Visible = False
                        btnDelExtra6.Visible = False
                    End If

                Case 7

                    If Codigos(7).Codigo <> "" Then
                        btnExtra7.Visible = True
                        lblExtra7.Text = Codigos(Cual).Descripcion
                        lblExtra7.Visible = True
                        btnDelExtra7.Visible = True
                        Dim Anterior As Image = btnExtra7.Image
                        btnExtra7.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra7.Visible = False
                        lblExtra7.Text = ""
                        lblExtra7.Visible = False
                        btnDelExtra7.Visible = False
                    End If

                Case 8

                    If Codigos(8).Codigo <> "" Then
                        btnExtra8.Visible = True
                        lblExtra8.Text = Codigos(Cual).Descripcion
                        lblExtra8.Visible = True
                        btnDelExtra8.Visible = True
                        Dim Anterior As Image = btnExtra8.Image
                        btnExtra8.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra8.Visible = False
                        lblExtra8.Text = ""
                        lblExtra8.Visible = False
                        btnDelExtra8.Visible = False
                    End If

                Case 9

                    If Codigos(9).Codigo <> "" Then
                        btnExtra9.Visible = True
                        lblExtra9.Text = Codigos(Cual).Descripcion
                        lblExtra9.Visible = True
                        btnDelExtra9.Visible = True
                        Dim Anterior As Image = btnExtra9.Image
                        btnExtra9.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra9.Visible = False
                        lblExtra9.Text = ""
                        lblExtra9.Visible = False
                        btnDelExtra9.Visible = False
                    End If

                Case 10

                    If Codigos(10).Codigo <> "" Then
                        btnExtra10.Visible = True
                        lblExtra10.Text = Codigos(Cual).Descripcion
                        lblExtra10.Visible = True
                        btnDelExtra10.Visible = True
                        Dim Anterior As Image = btnExtra10.Image
                        btnExtra10.Image = Image.FromFile(Codigos(Cual).Imagen)
                        If Anterior IsNot Nothing Then Anterior.Dispose()
                    Else
                        btnExtra10.Visible = False
                        lblExtra10.Text = ""
                        lblExtra10.Visible = False
                        btnDelExtra10.Visible = False
                    End If

            End Select
        Next

        ' Keeps the bar in step with the pick count after every append.
        PBar.Value = Cuantos


    End Sub

    ''' <summary>
    ''' Removes slot Actual by copying each later slot one position down, through slot 9 taking slot
    ''' 10, then blanking slot 10's code and description. For example, with picks A, B, C and
    ''' Cuantos = 3, Borrar(1) leaves B, C and an empty slot 3. Actualizar then shows B and C and
    ''' hides slot 3, and Cuantos becomes 2.
    ''' </summary>
    Private Sub Borrar(ByVal Actual As Integer)
        For Cual As Integer = Actual To 9 Step 1
            Codigos(Cual).Codigo = Codigos(Cual + 1).Codigo
            Codigos(Cual).Descripcion = Codigos(Cual + 1).Descripcion
            Codigos(Cual).Imagen = Codigos(Cual + 1).Imagen
        Next
        ' Slot 10 has no successor to copy from, so it is blanked by hand. Its Imagen is left
        ' alone, but an empty code makes Actualizar hide the slot and skip loading that image.
        Codigos(10).Codigo = ""
        Codigos(10).Descripcion = ""
        ' Must run while Cuantos still counts the removed pick. Otherwise the loop would stop one
        ' slot short and leave the vacated slot showing a stale item.
        Actualizar()
        Cuantos = Cuantos - 1
        PBar.Value = Cuantos
    End Sub

    ''' <summary>
    ''' Publishes the picks through Codigo1..Codigo10 and Descripcion1..Descripcion10, then reports
    ''' success. Display-button visibility marks which slots are filled, because after Actualizar a
    ''' visible btnExtraN means Codigos(N) holds a code.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' A hidden slot is skipped rather than cleared, so the matching public field keeps
        ' whatever value it had before.
        If btnExtra1.Visible = True Then
            Codigo1 = Codigos(1).Codigo
            Descripcion1 = Codigos(1).Descripcion
        End If

        If btnExtra2.Visible = True Then
            Codigo2 = Codigos(2).Codigo
            Descripcion2 = Codigos(2).Descripcion
        End If

        If btnExtra3.Visible = True Then
            Codigo3 = Codigos(3).Codigo
            Descripcion3 = Codigos(3).Descripcion
        End If

        If btnExtra4.Visible = True Then
            Codigo4 = Codigos(4).Codigo
            Descripcion4 = Codigos(4).Descripcion
        End If

        If btnExtra5.Visible = True Then
            Codigo5 = Codigos(5).Codigo
            Descripcion5 = Codigos(5).Descripcion
        End If

        If btnExtra6.Visible = True Then
            Codigo6 = Codigos(6).Codigo
            Descripcion6 = Codigos(6).Descripcion
        End If

        If btnExtra7.Visible = True Then
            Codigo7 = Codigos(7).Codigo
            Descripcion7 = Codigos(7).Descripcion
        End If

        If btnExtra8.Visible = True Then
            Codigo8 = Codigos(8).Codigo
            Descripcion8 = Codigos(8).Descripcion
        End If

        If btnExtra9.Visible = True Then
            Codigo9 = Codigos(9).Codigo
            Descripcion9 = Codigos(9).Descripcion
        End If

        If btnExtra10.Visible = True Then
            Codigo10 = Codigos(10).Codigo
            Descripcion10 = Codigos(10).Descripcion
        End If


        ' Set only after every output field is written, so a caller that sees Ok = True can read
        ' the codes and descriptions directly.
        Ok = True
        Me.Close()
    End Sub

  
End Class
