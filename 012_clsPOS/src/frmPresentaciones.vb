' Shows the inventory items whose TXTLIBRE2 column matches the code in Codigo as a grid of picture
' buttons with price labels, then lets the user pick one through a price dialog. The load handler
' reads the rows into Catalogo and calls BotonProductos once per row in ascending index order;
' BotonProductos relies on that order because intTop, intLeft and Cont carry the running grid
' position from one call to the next. A button click uses its Tag to find the Catalogo entry and
' opens frmPreciosUniversal. If the dialog is confirmed, the item's code, description, amount and
' price go into public fields and the form closes. A caller sets Codigo before showing the form
' and reads Ok and those fields afterwards.
Imports System.Data.SqlClient
Imports System.Windows.Forms.SendKeys
Imports System.Windows.Forms.Form
Imports clsConexiones.clsConexiones
Imports clsPOS.frmMain
Imports clsPOS.modPOS

Public Class frmPresentaciones
    ''' <summary>
    ''' Input and output: it holds the filter value when the form loads and is overwritten with the
    ''' chosen product's code on confirmation.
    ''' </summary>
    Public Codigo As String
    Private strCaption() As String
    Private strTag() As String
    Dim Cont As Integer = 0
    ''' <summary>
    ''' Running top and left position of the next button, kept between BotonProductos calls.
    ''' </summary>
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim txtLinea, Linea, Marca As String
    Public Pago As Double
    Public Cambio As Double
    Dim NotaActual As String = "PUBLICO"
    Dim FMensajeRetiro As New frmMensaje
    Dim Pagina As Integer = 0
    Public Ok As Boolean
    Public Descripcion As String
    Public ValorNumero As Double
    Public Precio As Double
    Private Partidas() As sPartidas
    Private Catalogo() As sCatalogo
    Private oBoton() As Button
    Private oBotonInv() As Button
    Private lblPrecios() As Label
    Private ImagenLinea() As String
    Private ContProv As Integer
    Private ID As Long
    Private IconoLinea As String
    ''' <summary>
    ''' Pixel gap used as the row margin and as the space between buttons.
    ''' </summary>
    Private Inc As Integer = 6
    ''' <summary>
    ''' One entry per inventory row; its array index is the same number stored in the matching
    ''' button's Tag.
    ''' </summary>
    Private Structure sCatalogo
        ' ID Del Producto
        Dim Codigo As String
        ' Descripcion
        Dim Descripción As String
        ' Precio del Producto
        Dim Precio As Double
        Dim Precio2 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure
    Private Total As Double
    Private Structure sPartidas
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Cantidad As Double
    End Structure
    Private PP() As String
    Private ContPart As Integer
    Private Indice As Integer
    '********************************************************+**********************************************************************+
    '                                       Inicialización de la forma
    '********************************************************+**********************************************************************+
    Private Sub frmPresentaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Variables locales.
        Dim oData As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim Dato As Object
        oData.Conexion(Conexion)
        Dim oDatos As New DataTable
        oDatos = oData.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE TXTLIBRE2='" & Replace(Codigo, "'", "''") & "'", Conexion)
        ' The DataTable keeps the rows in memory, so the connection can close before the buttons
        ' are built.
        Conexion.Close()
        'Agregar los botones de los productos.
        ReDim oBotonInv(oDatos.Rows.Count)
        ReDim lblPrecios(oDatos.Rows.Count)
        ReDim Catalogo(oDatos.Rows.Count)
        Me.PanelTodos.Controls.Clear()
        Indice = 0
        ' Indice is the array slot and the button's Tag at the same time, so catalog entries and
        ' buttons stay aligned.
        For Each Dato In oDatos.Rows
            Catalogo(Indice).Codigo = Dato("CODIGO")
            Catalogo(Indice).Precio = Dato("PRECIO1")
            Catalogo(Indice).Precio2 = Dato("PRECIO2")
            Catalogo(Indice).Imagen = Dato("TXTLIBRE1")
            Catalogo(Indice).Descripción = Dato("DESCRIPCION")
            Catalogo(Indice).SePesa = Dato("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Dato("BOOLLIBRE2")
            Call BotonProductos(Indice)
            Indice = Indice + 1
        Next
    End Sub
    '********************************************************+**********************************************************************+
    '                                       Hacer los botones
    '********************************************************+**********************************************************************+
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        ' Indices of 42 and above reuse the layout of the first grid, so index 45 is placed as if
        ' it were index 3.
        If Cont >= 42 Then
            Cont = Cont - (6 * 7)
        End If
        ''Obtener en que renglón va irse...
        If Cont <= 4 Then
            intTop = 0 + Inc
        ElseIf Cont = 5 Or Cont = 9 Or Cont = 13 Or Cont = 17 Or Cont = 21 Or Cont = 25 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If
        'Saber si hay una foto...
        Dim blnBlanco As Boolean
        Dim strIcono As String
        blnBlanco = False
        If Catalogo(intIndice).Imagen <> "" Then
            strIcono = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            ' Dir returns an empty string when the file does not exist. A missing picture falls
            ' back to 1bn.png, and the button is flagged so it gets the grey background.
            If Dir(strIcono) = "" Then
                strIcono = AppPath() & "\Imagen\" & "1bn.png"
                blnBlanco = True
            End If
        Else
            strIcono = AppPath() & "\Imagen\" & "1bn.png"
            blnBlanco = True
        End If
        'Generar los botones.
        oBotonInv(intIndice) = New Button
        ' btnMuestra acts only as a size template: its width sets every generated button and
        ' label.
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Tag = intIndice
        ' Backslashes are changed to the platform's separator so the path also resolves where "\"
        ' is not the separator.
        oBotonInv(intIndice).Image = Image.FromFile(strIcono.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ' Buttons with the placeholder image turn grey. Otherwise, descriptions ending in "KG"
        ' turn peach, and all other buttons keep the default color.
        If blnBlanco = True Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
        End If
        '--------------------------------------------------------------------
        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' Puts the label at intTop + 58, just below the 64-pixel-high button.
        lblPrecios(intIndice).Location = New Point(intLeft, ((intTop + 88) - 30))
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        lblPrecios(intIndice).Visible = True
        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        ' This color is set last, so it overrides the grey or peach chosen earlier for an item
        ' described as "SALIR".
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If
        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv
        ' Moves the next button one template width plus the gap to the right.
        intLeft = intLeft + btnMuestra.Width + Inc
    End Sub

    Private Sub EventoInv(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim blnPedir As Boolean = False
        ' The sender's Tag holds the Catalogo index that BotonProductos assigned.
        If Catalogo(Val(sender.tag)).SePesa = True Then
            blnPedir = True
        End If
        Dim dblCant As Double = 0
        Dim blnUsaBascula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        Dim strImagen As String
        ' The picture falls back in order: the product's own image, then the line icon IconoLinea,
        ' then 1bn.png. The last step is reached only when the product has no image name at all.
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            strImagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(strImagen) = "" Then
                strImagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            strImagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            If Dir(strImagen) = "" Then
                strImagen = AppPath() & "\Imagen\1bn.png"
            End If
        End If

        Dim FrePrecios As New frmPreciosUniversal
        FrePrecios.Precio1 = Catalogo(Val(sender.tag)).Precio
        FrePrecios.Precio2 = Catalogo(Val(sender.tag)).Precio2
        FrePrecios.Codigo = Catalogo(Val(sender.tag)).Codigo
        FrePrecios.Descripcion = Catalogo(Val(sender.tag)).Descripción
        FrePrecios.Imagen = strImagen
        ' The dialog is modal, so the code below runs only after the user has closed it.
        FrePrecios.ShowDialog()
        ' Results are copied only when the dialog was confirmed. Closing this form then returns
        ' control to the caller with Ok set. If the dialog is cancelled, this form stays open for
        ' another choice.
        If FrePrecios.Ok = True Then
            Ok = True
            Codigo = Catalogo(Val(sender.tag)).Codigo
            Descripcion = Catalogo(Val(sender.tag)).Descripción
            ValorNumero = FrePrecios.ValorNuero
            Precio = FrePrecios.Precio
            Me.Close()
        End If
        FrePrecios = Nothing
    End Sub

    Private Sub btnMuestra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMuestra.Click
    End Sub

End Class
