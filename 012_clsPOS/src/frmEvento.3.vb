' Shows active customers, except the one keyed 'MOSTR', as a grid of picture buttons, and opens
' the next screen for whichever customer is picked. On load, the CLIENTES query runs once, and its
' rows are dealt in name order onto up to 70 fixed button/label pairs (btnE1/lblE1 to
' btnE70/lblE70). DibujaEvento makes each pair visible, labels it, stores the customer key in the
' button's Tag and loads its picture from the Galeria folder. A button's click handler reads that
' Tag back and passes it to Continuar, which opens frmAlmacenTouch with that customer plus this
' form's Area, Usuario and Precio.
Partial Public Class frmEvento
    Inherits Form

    ''' <summary>
    ''' Fills slots only; any pair that gets no row keeps whatever visibility the designer gave it,
    ''' because only DibujaEvento sets Visible to True.
    ''' </summary>
    Private Sub frmEvento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cone As New clsConexiones.clsConexiones, conn As New SqlClient.SqlConnection
        ' conn is passed to Conexion before LeerSQL receives it, so this call has to stay ahead of
        ' the query.
        cone.Conexion(conn)
        Dim Dt As DataRow
        Dim Tbl As New DataTable
        ' Inactive customers and the 'MOSTR' key are filtered out, and ORDER BY NOMBRE makes slot
        ' order alphabetical: the third name alphabetically lands on btnE3/lblE3.
        Tbl = cone.LeerSQL("SELECT CLAVE, NOMBRE, IMAGEN FROM CLIENTES WHERE STATUS='A' AND CLAVE<>'MOSTR' ORDER BY NOMBRE ASC", conn)
        ' i is a 1-based slot counter; it is incremented before the Select Case, so the first row
        ' matches Case 1 rather than 0.
        Dim i As Integer = 0
        For Each Dt In Tbl.Rows
            i += 1
            ' Only values 1 to 70 have a Case, so a 71st or later row matches nothing and is
            ' silently left off the screen; with 5 rows, slots 6 to 70 are never touched.
            Select Case i
                Case 1
                    ' The three columns are bound to String parameters here, so each must hold a
                    ' value that converts to String; IMAGEN is the picture's base name, CLAVE
                    ' becomes the button Tag and NOMBRE the label text.
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE1, lblE1)
                Case 2
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE2, lblE2)
                Case 3
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE3, lblE3)
                Case 4
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE4, lblE4)
                Case 5
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE5, lblE5)
                Case 6
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE6, lblE6)
                Case 7
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE7, lblE7)
                Case 8
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE8, lblE8)
                Case 9
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE9, lblE9)
                Case 10
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE10, lblE10)
                Case 11
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE11, lblE11)
                Case 12
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE12, lblE12)
                Case 13
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE13, lblE13)
                Case 14
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE14, lblE14)
                Case 15
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE15, lblE15)
                Case 16
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE16, lblE16)
                Case 17
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE17, lblE17)
                Case 18
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE18, lblE18)
                Case 19
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE19, lblE19)
                Case 20
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE20, lblE20)
                Case 21
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE21, lblE21)
                Case 22
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE22, lblE22)
                Case 23
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE23, lblE23)
                Case 24
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE24, lblE24)
                Case 25
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE25, lblE25)
                Case 26
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE26, lblE26)
                Case 27
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE27, lblE27)
                Case 28
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE28, lblE28)
                Case 29
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE29, lblE29)
                Case 30
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE30, lblE30)
                Case 31
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE31, lblE31)
                Case 32
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE32, lblE32)
                Case 33
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE33, lblE33)
                Case 34
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE34, lblE34)
                Case 35
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE35, lblE35)
                Case 36
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE36, lblE36)
                Case 37
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE37, lblE37)
                Case 38
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE38, lblE38)
                Case 39
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE39, lblE39)
                Case 40
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE40, lblE40)
                Case 41
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE41, lblE41)
                Case 42
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE42, lblE42)
                Case 43
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE43, lblE43)
                Case 44
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE44, lblE44)
                Case 45
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE45, lblE45)
                Case 46
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE46, lblE46)
                Case 47
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE47, lblE47)
                Case 48
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE48, lblE48)
                Case 49
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE49, lblE49)
                Case 50
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE50, lblE50)
                Case 51
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE51, lblE51)
                Case 52
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE52, lblE52)
                Case 53
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE53, lblE53)
                Case 54
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE54, lblE54)
                Case 55
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE55, lblE55)
                Case 56
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE56, lblE56)
                Case 57
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE57, lblE57)
                Case 58
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE58, lblE58)
                Case 59
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE59, lblE59)
                Case 60
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE60, lblE60)
                Case 61
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE61, lblE61)
                Case 62
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE62, lblE62)
                Case 63
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE63, lblE63)
                Case 64
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE64, lblE64)
                Case 65
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE65, lblE65)
                Case 66
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE66, lblE66)
                Case 67
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE67, lblE67)
                Case 68
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE68, lblE68)
                Case 69
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE69, lblE69)
                Case 70
                    DibujaEvento(Dt("IMAGEN"), Dt("CLAVE"), Dt("NOMBRE"), btnE70, lblE70)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Prepares one slot: shows both controls, puts the customer name on the label, keeps the key
    ''' in the button's Tag for the click handler, and picks the image file, falling back to
    ''' none.png when there is no usable picture.
    ''' </summary>
    Private Sub DibujaEvento(ByVal Imagen As String, ByVal Clave As String, ByVal Nombre As String, ByVal Boton As Button, ByVal Etiqueta As Label)
        Boton.Visible = True
        Etiqueta.Visible = True
        Etiqueta.Text = Nombre
        Boton.Tag = Clave
        Dim fn As String
        ' An empty image name skips the file lookup entirely and goes straight to the placeholder.
        If Imagen <> "" Then
            ' The path is built from the application folder, the Galeria subfolder and the name
            ' plus ".png"; for an IMAGEN of "ABC" it becomes AppPath() & "\Galeria\ABC.png".
            fn = AppPath() & "\Galeria\" & Imagen & ".png"
            ' Dir returns an empty string when no file matches, so a name whose file is absent
            ' also falls back to none.png instead of failing in FromFile.
            If Dir(fn) = "" Then
                fn = AppPath() & "\Galeria\none.png"
            End If
        Else
            ' Both fallback branches use the same placeholder, so none.png must exist in Galeria
            ' or FromFile below throws for any customer without a picture.
            fn = AppPath() & "\Galeria\none.png"
        End If
        ' Every path is assembled with "\" and converted to the platform's separator only here; on
        ' Windows the Replace leaves it unchanged. Image.FromFile keeps the file open for as long
        ' as the Image object is alive.
        Boton.Image = Image.FromFile(fn.Replace("\", IO.Path.DirectorySeparatorChar))
    End Sub

    ''' <summary>
    ''' Closes only this picker; forms already opened through Continuar are separate instances and
    ''' are not closed by this.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Starts a new frmAlmacenTouch for the chosen customer key and copies this form's Area,
    ''' Usuario and Precio onto it. Show is non-modal, so this form stays open, and every click
    ''' creates a further instance.
    ''' </summary>
    Private Sub Continuar(ByVal Cliente As String)
        Dim Frm As New frmAlmacenTouch
        Frm.Cliente = Cliente
        Frm.Area = Area
        Frm.Usuario = Usuario
        Frm.Precio = Precio
        Frm.Show()
    End Sub
    ''' <summary>
    ''' Tag holds the CLAVE that DibujaEvento stored for the first alphabetical customer; it is an
    ''' Object and is converted implicitly to the String parameter of Continuar.
    ''' </summary>
    Private Sub btnE1_Click(sender As Object, e As EventArgs) Handles btnE1.Click
        Continuar(btnE1.Tag)
    End Sub

    ''' <summary>
    ''' Each btnEn handler repeats this pattern and differs only in which button's Tag it forwards;
    ''' button n always carries the nth customer in name order.
    ''' </summary>
    Private Sub btnE2_Click(sender As Object, e As EventArgs) Handles btnE2.Click
        Continuar(btnE2.Tag)
    End Sub

    Private Sub btnE3_Click(sender As Object, e As EventArgs) Handles btnE3.Click
        Continuar(btnE3.Tag)
    End Sub

    Private Sub btnE4_Click(sender As Object, e As EventArgs) Handles btnE4.Click
        Continuar(btnE4.Tag)
    End Sub

    Private Sub btnE5_Click(sender As Object, e As EventArgs) Handles btnE5.Click
        Continuar(btnE5.Tag)
    End Sub

    Private Sub btnE6_Click(sender As Object, e As EventArgs) Handles btnE6.Click
        Continuar(btnE6.Tag)
    End Sub

    Private Sub btnE7_Click(sender As Object, e As EventArgs) Handles btnE7.Click
        Continuar(btnE7.Tag)
    End Sub

    Private Sub btnE8_Click(sender As Object, e As EventArgs) Handles btnE8.Click
        Continuar(btnE8.Tag)
    End Sub

    Private Sub btnE9_Click(sender As Object, e As EventArgs) Handles btnE9.Click
        Continuar(btnE9.Tag)
    End Sub

    Private Sub btnE10_Click(sender As Object, e As EventArgs) Handles btnE10.Click
        Continuar(btnE10.Tag)
    End Sub

    Private Sub btnE11_Click(sender As Object, e As EventArgs) Handles btnE11.Click
        Continuar(btnE11.Tag)
    End Sub

    Private Sub btnE12_Click(sender As Object, e As EventArgs) Handles btnE12.Click
        Continuar(btnE12.Tag)
    End Sub

    Private Sub btnE13_Click(sender As Object, e As EventArgs) Handles btnE13.Click
        Continuar(btnE13.Tag)
    End Sub

    Private Sub btnE14_Click(sender As Object, e As EventArgs) Handles btnE14.Click
        Continuar(btnE14.Tag)
    End Sub

    Private Sub btnE15_Click(sender As Object, e As EventArgs) Handles btnE15.Click
        Continuar(btnE15.Tag)
    End Sub

    Private Sub btnE16_Click(sender As Object, e As EventArgs) Handles btnE16.Click
        Continuar(btnE16.Tag)
    End Sub

    Private Sub btnE17_Click(sender As Object, e As EventArgs) Handles btnE17.Click
        Continuar(btnE17.Tag)
    End Sub

    Private Sub btnE18_Click(sender As Object, e As EventArgs) Handles btnE18.Click
        Continuar(btnE18.Tag)
    End Sub

    Private Sub btnE19_Click(sender As Object, e As EventArgs) Handles btnE19.Click
        Continuar(btnE19.Tag)
    End Sub

    Private Sub btnE20_Click(sender As Object, e As EventArgs) Handles btnE20.Click
        Continuar(btnE20.Tag)
    End Sub

    ''' <summary>
    ''' btnE21 holds the 21st customer alphabetically and only becomes visible once the query
    ''' returns at least 21 rows.
    ''' </summary>
    Private Sub btnE21_Click(sender As Object, e As EventArgs) Handles btnE21.Click
        Continuar(btnE21.Tag)
    End Sub


End Class
