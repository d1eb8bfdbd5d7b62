''' <summary>
''' A point-of-sale start screen where area buttons choose an area and a grid of 36 user buttons
''' then shows that area's active vendors from the VENDEDORES table. Each area button stores an area
''' name and a numeric Precio in the form's fields, then calls CargaUsuarios. CargaUsuarios hides
''' every user button through Ocultar and fills one button per row through DibujaUsuario.
''' DibujaUsuario puts a vendor's name, key and picture on a button, and clicking that button makes
''' Avanza pass the key, Area and Precio to a new frmEvento shown modally. The close button records
''' in Conf.ini that the POS is no longer open, then closes the form.
''' </summary>
Public Class frmEmpresa
    ''' <summary>
    ''' Holds the area name chosen by the last area button pressed. CargaUsuarios uses it as the
    ''' EMPRESA filter and Avanza hands it to frmEvento, so it has to be set before either of them
    ''' runs.
    ''' </summary>
    Private Area As String
    ''' <summary>
    ''' Set to 1 or 2 by each area button at the same time as Area. This form never reads it except
    ''' to copy it unchanged into frmEvento.Precio.
    ''' </summary>
    Private Precio As Integer
    ''' <summary>
    ''' Every area handler takes the same three steps: set Precio, set Area, then load that area's
    ''' vendors. Both fields are assigned before CargaUsuarios, so a user button clicked afterwards
    ''' passes on the pair that belongs to the vendors on screen. The string is matched literally
    ''' against EMPRESA, so it must equal the database text exactly.
    ''' </summary>
    Private Sub btnEmpresa1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa1.Click
        Precio = 1
        Area = "MESAS"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa2.Click
        Precio = 1
        Area = "SILLAS"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa3.Click
        Precio = 1
        Area = "SALAS"
        CargaUsuarios(Area)
    End Sub


    Private Sub btnEmpresa4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa4.Click
        Precio = 1
        Area = "ACCESORIOS"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa5.Click
        Precio = 1
        Area = "ESTRUCTURAS"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa6.Click
        Precio = 1
        Area = "LAVANDERIA"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa7.Click
        Precio = 1
        Area = "CARPINTERIA"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa8.Click
        Precio = 1
        Area = "TAPICERIA"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa9.Click
        ' The areas from this handler through btnEmpresa16 get Precio 2. The earlier numbered
        ' handlers and the STAFF, CARGAS, INTERNOS and EXTERNOS handlers use 1.
        Precio = 2
        Area = "LUMICA"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa10.Click
        Precio = 2
        Area = "TESUTTI"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa11.Click
        Precio = 2
        Area = "VELAS"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa12.Click
        Precio = 2
        Area = "MULATTA"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa13.Click
        Precio = 2
        Area = "E3"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa14.Click
        Precio = 2
        Area = "VERT"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa15.Click
        Precio = 2
        Area = "AMATO"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnEmpresa16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa16.Click
        Precio = 2
        Area = "PLOGISTICS"
        CargaUsuarios(Area)
    End Sub
    ''' <summary>
    ''' Rebuilds the user grid for one area by reading the matching vendors into a DataTable and
    ''' walking its rows. Consulta counts the rows, so the first row goes to btnUsr1, the second to
    ''' btnUsr2, and so on. Only 36 slots exist: for an area with 40 active vendors, rows 1 to 36
    ''' are drawn and the Select Case matches nothing for rows 37 to 40. An area with no active
    ''' vendors leaves every user button hidden.
    ''' </summary>
    Private Sub CargaUsuarios(ByVal Empresa As String)
        ' Hiding first clears the buttons left from the previous area. For example, switching from
        ' an area with 10 vendors to one with 4 leaves btnUsr5 to btnUsr10 hidden, because
        ' DibujaUsuario makes only slots 1 to 4 visible again.
        Ocultar()
        Dim conexion As New clsConexiones.clsConexiones
        Dim comando As New SqlClient.SqlConnection
        ' The new SqlConnection is passed to Conexion and then reused as the connection argument
        ' of LeerSQL below.
        conexion.Conexion(comando)
        Dim Tabla_Vendedores As New DataTable
        Dim Fila_Vendedor As DataRow
        Dim Consulta As Integer = 0

        ' Returns only rows whose EMPRESA equals the area name and whose STATUS is 'A'. No ORDER
        ' BY is given, so the slot each vendor lands in follows whatever order the database
        ' returns.
        Tabla_Vendedores = conexion.LeerSQL("SELECT * FROM VENDEDORES WHERE EMPRESA='" & Empresa & "' AND STATUS='A'", comando)

        Consulta = 0

        ' Consulta is the 1-based position of the current row and picks the target button. The
        ' IMAGEN, CLAVE and NOMBRE columns of each row are handed to DibujaUsuario.
        For Each Fila_Vendedor In Tabla_Vendedores.Rows
            Consulta = Consulta + 1
            Select Case Consulta
                Case 1
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr1)
                Case 2
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr2)
                Case 3
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr3)
                Case 4
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr4)
                Case 5
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr5)
                Case 6
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr6)
                Case 7
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr7)
                Case 8
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr8)
                Case 9
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr9)
                Case 10
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr10)
                Case 11
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr11)
                Case 12
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr12)
                Case 13
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr13)
                Case 14
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr14)
                Case 15
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr15)
                Case 16
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr16)
                Case 17
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr17)
                Case 18
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr18)
                Case 19
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr19)
                Case 20
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr20)
                Case 21
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr21)
                Case 22
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr22)
                Case 23
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr23)
                Case 24
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr24)
                Case 25
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr25)
                Case 26
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr26)
                Case 27
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr27)
                Case 28
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr28)
                Case 29
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr29)
                Case 30
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr30)
                Case 31
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr31)
                Case 32
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr32)
                Case 33
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr33)
                Case 34
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr34)
                Case 35
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr35)
                Case 36
                    DibujaUsuario(Fila_Vendedor("IMAGEN"), Fila_Vendedor("CLAVE"), Fila_Vendedor("NOMBRE"), btnUsr36)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Fills one user button: makes it visible, shows the vendor name as its text, stores the
    ''' vendor key in Tag and loads a picture from the Galeria folder under the application path.
    ''' </summary>
    Private Sub DibujaUsuario(ByVal Imagen As String, ByVal Clave As String, ByVal Nombre As String, ByVal Boton As Button)

        Boton.Visible = True
        Boton.Text = Nombre
        ' Tag carries CLAVE so that the btnUsrN click handlers can pass it to Avanza without
        ' another query.
        Boton.Tag = Clave
        Dim XImagen As String
        ' A non-empty IMAGEN such as "logo" maps to AppPath & "\Galeria\logo.png". If Dir finds no
        ' such file it returns an empty string, and the path falls back to none.png, which is also
        ' used for an empty IMAGEN. none.png is loaded without an existence check, so it has to be
        ' present.
        If Imagen <> "" Then
            XImagen = AppPath() & "\Galeria\" & Imagen & ".png"
            If Dir(XImagen) = "" Then
                XImagen = AppPath() & "\Galeria\none.png"
            End If
        Else
            XImagen = AppPath() & "\Galeria\none.png"
        End If

        ' Backslashes are swapped for the platform separator just before loading, so on Windows
        ' the path is unchanged. Image.FromFile throws if the file cannot be found or is not a
        ' valid image.
        Boton.Image = Image.FromFile(XImagen.Replace("\", IO.Path.DirectorySeparatorChar))

    End Sub
    ''' <summary>
    ''' Hides all 36 user buttons. CargaUsuarios calls it before drawing so that only the current
    ''' area's vendors remain visible.
    ''' </summary>
    Private Sub Ocultar()
        btnUsr1.Visible = False
        btnUsr2.Visible = False
        btnUsr3.Visible = False
        btnUsr4.Visible = False
        btnUsr5.Visible = False
        btnUsr6.Visible = False
        btnUsr7.Visible = False
        btnUsr8.Visible = False
        btnUsr9.Visible = False
        btnUsr10.Visible = False
        btnUsr11.Visible = False
        btnUsr12.Visible = False
        btnUsr13.Visible = False
        btnUsr14.Visible = False
        btnUsr15.Visible = False
        btnUsr16.Visible = False
        btnUsr17.Visible = False
        btnUsr18.Visible = False
        btnUsr19.Visible = False
        btnUsr20.Visible = False
        btnUsr21.Visible = False
        btnUsr22.Visible = False
        btnUsr23.Visible = False
        btnUsr24.Visible = False
        btnUsr25.Visible = False
        btnUsr26.Visible = False
        btnUsr27.Visible = False
        btnUsr28.Visible = False
        btnUsr29.Visible = False
        btnUsr30.Visible = False
        btnUsr31.Visible = False
        btnUsr32.Visible = False
        btnUsr33.Visible = False
        btnUsr34.Visible = False
        btnUsr35.Visible = False
        btnUsr36.Visible = False
    End Sub

    ''' <summary>
    ''' Each btnUsrN handler sends its own button's Tag to Avanza. That Tag is the CLAVE
    ''' DibujaUsuario stored for the vendor last drawn on the button.
    ''' </summary>
    Private Sub btnUsr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr1.Click
        Avanza(btnUsr1.Tag)
    End Sub

    Private Sub btnUsr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr2.Click
        Avanza(btnUsr2.Tag)
    End Sub

    Private Sub btnUsr3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr3.Click
        Avanza(btnUsr3.Tag)
    End Sub

    Private Sub btnUsr4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr4.Click
        Avanza(btnUsr4.Tag)
    End Sub

    Private Sub btnUsr5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr5.Click
        Avanza(btnUsr5.Tag)
    End Sub

    Private Sub btnUsr6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr6.Click
        Avanza(btnUsr6.Tag)
    End Sub

    Private Sub btnUsr7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr7.Click
        Avanza(btnUsr7.Tag)
    End Sub

    Private Sub btnUsr8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr8.Click
        Avanza(btnUsr8.Tag)
    End Sub

    Private Sub btnUsr9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr9.Click
        Avanza(btnUsr9.Tag)
    End Sub

    Private Sub btnUsr10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr10.Click
        Avanza(btnUsr10.Tag)
    End Sub

    Private Sub btnUsr11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr11.Click
        Avanza(btnUsr11.Tag)
    End Sub

    Private Sub btnUsr12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr12.Click
        Avanza(btnUsr12.Tag)
    End Sub

    Private Sub btnUsr13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr13.Click
        Avanza(btnUsr13.Tag)
    End Sub

    Private Sub btnUsr14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr14.Click
        Avanza(btnUsr14.Tag)
    End Sub

    Private Sub btnUsr15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr15.Click
        Avanza(btnUsr15.Tag)
    End Sub

    Private Sub btnUsr16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr16.Click
        Avanza(btnUsr16.Tag)
    End Sub

    Private Sub btnUsr17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr17.Click
        Avanza(btnUsr17.Tag)
    End Sub

    Private Sub btnUsr18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr18.Click
        Avanza(btnUsr18.Tag)
    End Sub

    Private Sub btnUsr19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr19.Click
        Avanza(btnUsr19.Tag)
    End Sub

    Private Sub btnUsr20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr20.Click
        Avanza(btnUsr20.Tag)
    End Sub

    Private Sub btnUsr21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr21.Click
        Avanza(btnUsr21.Tag)
    End Sub

    Private Sub btnUsr22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr22.Click
        Avanza(btnUsr22.Tag)
    End Sub

    Private Sub btnUsr23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr23.Click
        Avanza(btnUsr23.Tag)
    End Sub

    Private Sub btnUsr24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr24.Click
        Avanza(btnUsr24.Tag)
    End Sub

    Private Sub btnUsr25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr25.Click
        Avanza(btnUsr25.Tag)
    End Sub

    Private Sub btnUsr26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr26.Click
        Avanza(btnUsr26.Tag)
    End Sub

    Private Sub btnUsr27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr27.Click
        Avanza(btnUsr27.Tag)
    End Sub

    Private Sub btnUsr28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr28.Click
        Avanza(btnUsr28.Tag)
    End Sub

    Private Sub btnUsr29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr29.Click
        Avanza(btnUsr29.Tag)
    End Sub

    Private Sub btnUsr30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr30.Click
        Avanza(btnUsr30.Tag)
    End Sub

    Private Sub btnUsr31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr31.Click
        Avanza(btnUsr31.Tag)
    End Sub

    Private Sub btnUsr32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr32.Click
        Avanza(btnUsr32.Tag)
    End Sub

    Private Sub btnUsr33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr33.Click
        Avanza(btnUsr33.Tag)
    End Sub

    Private Sub btnUsr34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr34.Click
        Avanza(btnUsr34.Tag)
    End Sub

    Private Sub btnUsr35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr35.Click
        Avanza(btnUsr35.Tag)
    End Sub

    Private Sub btnUsr36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsr36.Click
        Avanza(btnUsr36.Tag)
    End Sub
    ''' <summary>
    ''' Opens the event form for the chosen vendor. A new frmEvento is created on every click and
    ''' stored in formEvento. It receives the current Precio, Area and vendor key before ShowDialog,
    ''' so all three are in place when it opens. ShowDialog blocks this form until frmEvento is
    ''' closed.
    ''' </summary>
    Private Sub Avanza(ByVal Usuario As String)
        formEvento = New frmEvento
        formEvento.Precio = Precio
        formEvento.Area = Area
        formEvento.Usuario = Usuario
        formEvento.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles btnCerrar despite the Button1 name. It writes False under key ABIERTO of section POS
    ''' in the Conf.ini at AppPath, then closes this form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
        Me.Close()
    End Sub

    Private Sub frmEmpresa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Opens a new query form with Show, so it is non-modal: each click creates another instance,
    ''' and this form stays usable meanwhile.
    ''' </summary>
    Private Sub btnConsultas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultas.Click
        Dim formConsultarInventarioTiendas As New frmConsultasGartevik
        formConsultarInventarioTiendas.Show()

    End Sub

    ''' <summary>
    ''' This handler and the next three use Precio 1 with the areas STAFF, CARGAS, INTERNOS and
    ''' EXTERNOS. They follow the same set-then-load pattern as the numbered area buttons.
    ''' </summary>
    Private Sub btnEmpresa20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa20.Click
        Precio = 1
        Area = "STAFF"
        CargaUsuarios(Area)
    End Sub

    Private Sub btnCargas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargas.Click
        Precio = 1
        Area = "CARGAS"
        CargaUsuarios(Area)

    End Sub

    Private Sub btnInternos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInternos.Click
        Precio = 1
        Area = "INTERNOS"
        CargaUsuarios(Area)

    End Sub

    Private Sub btnExternos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExternos.Click
        Precio = 1
        Area = "EXTERNOS"
        CargaUsuarios(Area)
    End Sub
End Class
