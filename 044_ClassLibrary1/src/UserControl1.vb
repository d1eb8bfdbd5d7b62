Imports System.Globalization

''' <summary>
''' Caja de texto con boton opcional que usan los formularios. TipoCaja decide que teclas acepta y
''' como se muestra el dato al salir: texto (mayusculas salvo Oracion o Password), numero, fecha u hora.
''' </summary>
Public Class UserControl1

    ''' <summary>
    ''' Los formularios nombran cada familia de varias maneras; todos los nombres de una familia
    ''' valen lo mismo: 1 texto, 2 numero, 3 fecha, 4 hora (los disenadores tambien escriben
    ''' CType(1, TipoDato) para texto, 2 para numero y 3 para fecha).
    ''' </summary>
    Public Enum TipoDato
        Texto = 1
        Cadena = 1
        Caracter = 1
        Alfanumerico = 1
        Caracteres = 1
        [String] = 1
        Normal = 1
        [Text] = 1
        Numero_Sin_Decimales = 1
        Letras = 1
        Varchar = 1
        _Normal = 1
        CAJA_TEXTO = 1
        Carácter = 1
        STR = 1
        Direccion_Correo = 1
        Alfanumerics = 1
        Texto_Libre = 1
        Integers = 1
        TTexto = 1
        Numero_Entero = 1
        AlfaNumericos = 1
        TextoLibre = 1
        _Numerico = 1
        TDEntero32 = 1
        Solo_Numeros = 1
        TdCadena = 1
        Alfabetico = 1
        Informacion = 1
        TextoGrande = 1
        oString = 1
        TextBox = 1
        Aleatorio = 1
        Algo_texto = 1
        Numericos = 1
        Entero_Corto = 1
        AlphaNumerico = 1
        _Texto = 1
        Todos = 1
        _String = 1
        Carater = 1
        Combinacion = 1
        Todos_los_caracteres = 1
        TEXTO_CORTO = 1
        OnlyNumericsInt = 1
        SoloTexto = 1
        Int = 1
        Izquierda_Numeros = 1
        Efectivo = 1
        Textos = 1
        CajaTExto = 1
        Character = 1
        Autonumerico = 1
        _Short = 1
        Numero = 2
        Numerico = 2
        Numeros = 2
        Entero = 2
        Moneda = 2
        Dinero = 2
        _Moneda = 2
        Decimales = 2
        Importe = 2
        SoloNumeros = 2
        DecimalDosLugares = 2
        [Decimal] = 2
        Cantidad = 2
        Money = 2
        DoblePositivo = 2
        Texto2Decimales = 2
        [Double] = 2
        Entero_Positivo = 2
        Currency = 2
        Flotante = 2
        Solo_Numerios_con_punto = 2
        Valor = 2
        Divisa = 2
        NumeroDosD = 2
        TDecimal = 2
        CAJA_NUMERICO = 2
        Valuta = 2
        Perrcent = 2
        Monetario = 2
        Derecha_Numeros = 2
        TextoConPunto = 2
        Enteros = 2
        DoublePositivo = 2
        Fecha = 3
        FechaHora = 3
        SoloFechas = 3
        SoloFecha = 3
        _Fecha = 3
        FechaCorta = 3
        NumeroTexto = 3
        TextoFecha = 3
        FechaLarga = 3
        cFecha = 3
        Fechas = 3
        FechaNormal = 3
        ctrFecha = 3
        CAJA_FECHA = 3
        Calendario = 3
        TDate = 3
        _Date = 3
        Fecha_Hora = 3
        Solo_Fechas_ = 3
        Cadenas = 3
        Hora = 4
        Horas = 4
        Hora_ = 4
    End Enum

    Public Event Avanza()
    Public Event btnClick()
    Public Event txtLostFocus()
    Public Event txtGotFocus()
    Public Event KeyPush(ByVal e As KeyEventArgs)

    Private auxTipo As TipoDato = TipoDato.Texto
    Private auxFecha As Date
    Private auxMax As Short
    Private auxOracion As Boolean
    Private auxPassword As Boolean
    Private auxBloqueado As Boolean
    Private auxEscribir As Boolean = True
    Private auxAzul As Boolean
    Private auxRojo As Boolean

    Property Texto() As String
        Get
            Return txt.Text
        End Get
        Set(ByVal value As String)
            txt.Text = value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return Texto
        End Get
        Set(ByVal value As String)
            Texto = value
        End Set
    End Property

    ''' <summary>
    ''' El numero escrito en la caja ("$1,234.50" vale 1234.5; texto sin numero vale 0). Asignarlo
    ''' solo cambia lo que muestra una caja numerica ya puesta en un formulario: mientras el disenador
    ''' la arma, el texto que le dio se queda.
    ''' </summary>
    Property Valor() As Double
        Get
            Return Val(Limpio())
        End Get
        Set(ByVal value As Double)
            If auxTipo = TipoDato.Numero AndAlso FindForm() IsNot Nothing Then txt.Text = FormatoNumero(value)
        End Set
    End Property

    ''' <summary>
    ''' La fecha escrita en la caja; si lo escrito no es fecha, la ultima fecha buena.
    ''' </summary>
    Property Fecha() As Date
        Get
            Dim f As Date
            If LeerFecha(txt.Text, f) Then Return f
            Return auxFecha
        End Get
        Set(ByVal value As Date)
            auxFecha = value
            txt.Text = value.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        End Set
    End Property

    ''' <summary>
    ''' La hora escrita como "HH:mm"; al asignarla acepta texto u hora.
    ''' </summary>
    Property Hora() As String
        Get
            Return txt.Text
        End Get
        Set(ByVal value As String)
            If value <> "" AndAlso IsDate(value) Then value = CDate(value).ToString("HH:mm", CultureInfo.InvariantCulture)
            txt.Text = value
        End Set
    End Property

    Property TipoCaja() As TipoDato
        Get
            Return auxTipo
        End Get
        Set(ByVal value As TipoDato)
            auxTipo = value
            Apariencia()
        End Set
    End Property

    ''' <summary>
    ''' Maximo de caracteres que se pueden teclear; 0 sin limite.
    ''' </summary>
    Property MaxCaracteres() As Short
        Get
            Return auxMax
        End Get
        Set(ByVal value As Short)
            auxMax = value
            txt.MaxLength = If(value > 0, CInt(value), 32767)
        End Set
    End Property

    Property ButtonVisible() As Boolean
        Get
            Return btn.Visible
        End Get
        Set(ByVal value As Boolean)
            btn.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' El texto se queda como se escribe; sin Oracion una caja de texto lo pasa a mayusculas.
    ''' </summary>
    Property Oracion() As Boolean
        Get
            Return auxOracion
        End Get
        Set(ByVal value As Boolean)
            auxOracion = value
            Apariencia()
        End Set
    End Property

    Property Password() As Boolean
        Get
            Return auxPassword
        End Get
        Set(ByVal value As Boolean)
            auxPassword = value
            Apariencia()
        End Set
    End Property

    ''' <summary>
    ''' Ni se escribe ni se usa el boton.
    ''' </summary>
    Property Bloqueado() As Boolean
        Get
            Return auxBloqueado
        End Get
        Set(ByVal value As Boolean)
            auxBloqueado = value
            Apariencia()
        End Set
    End Property

    ''' <summary>
    ''' Con False no se teclea en la caja, pero el boton sigue sirviendo.
    ''' </summary>
    Property PoderEscribir() As Boolean
        Get
            Return auxEscribir
        End Get
        Set(ByVal value As Boolean)
            auxEscribir = value
            Apariencia()
        End Set
    End Property

    Property Azul() As Boolean
        Get
            Return auxAzul
        End Get
        Set(ByVal value As Boolean)
            auxAzul = value
            Apariencia()
        End Set
    End Property

    Property Rojo() As Boolean
        Get
            Return auxRojo
        End Get
        Set(ByVal value As Boolean)
            auxRojo = value
            Apariencia()
        End Set
    End Property

    ''' <summary>
    ''' Pone el foco en la caja con todo su texto seleccionado.
    ''' </summary>
    Public Sub Enfoca()
        txt.Select()
        txt.SelectAll()
    End Sub

    ''' <summary>
    ''' Da al texto la forma de su tipo, como al salir de la caja: numero "1234.5", fecha
    ''' "dd/MM/yyyy", hora "HH:mm". Una fecha que no se entiende deja la ultima buena.
    ''' </summary>
    Public Sub ActualizaDato()
        Select Case auxTipo
            Case TipoDato.Numero
                If EsNumero() AndAlso Not txt.Text.All(AddressOf Char.IsDigit) Then txt.Text = FormatoNumero(Valor)
            Case TipoDato.Fecha
                Dim f As Date
                If LeerFecha(txt.Text, f) Then
                    Fecha = f
                ElseIf txt.Text <> "" Then
                    Fecha = auxFecha
                End If
            Case TipoDato.Hora
                If txt.Text <> "" Then Hora = txt.Text
        End Select
    End Sub

    Private Sub Apariencia()
        txt.CharacterCasing = If(auxTipo = TipoDato.Texto And Not auxOracion And Not auxPassword, CharacterCasing.Upper, CharacterCasing.Normal)
        txt.UseSystemPasswordChar = auxPassword
        txt.TextAlign = If(auxTipo = TipoDato.Numero, HorizontalAlignment.Right, HorizontalAlignment.Left)
        txt.ReadOnly = auxBloqueado Or Not auxEscribir
        btn.Enabled = Not auxBloqueado
        txt.ForeColor = If(auxRojo, Color.Red, If(auxAzul, Color.Blue, SystemColors.WindowText))
    End Sub

    Private Function Limpio() As String
        Return Replace(Replace(Replace(txt.Text, "$", ""), ",", ""), " ", "")
    End Function

    ' Una caja numerica tambien guarda claves y nombres; solo un numero toma la forma de numero (las
    ' cifras solas se quedan como se escribieron: un codigo postal "06000" conserva su cero).
    Private Function EsNumero() As Boolean
        Dim n As Double
        Return Double.TryParse(Limpio(), NumberStyles.Float, CultureInfo.InvariantCulture, n)
    End Function

    Private Shared Function FormatoNumero(ByVal n As Double) As String
        If n = Math.Truncate(n) Then Return n.ToString("0", CultureInfo.InvariantCulture)
        Return n.ToString("0.00####", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Lee "dd/MM/yyyy" (tambien con "-" o año de dos cifras) o solo cifras "ddMMyy"/"ddMMyyyy".
    ''' </summary>
    Private Shared Function LeerFecha(ByVal s As String, ByRef f As Date) As Boolean
        Dim formatos() As String = {"d/M/yyyy", "d/M/yy", "d-M-yyyy", "d-M-yy", "ddMMyy", "ddMMyyyy", "d/M/yyyy H:mm", "d/M/yyyy H:mm:ss"}
        Return Date.TryParseExact(Trim(s), formatos, CultureInfo.InvariantCulture, DateTimeStyles.None, f)
    End Function

    ''' <summary>
    ''' Teclas que acepta cada tipo: numero cifras, un punto y el signo al principio, y con una letra
    ''' (una clave o un nombre) todas; fecha cifras, "/" y "-"; hora cifras y ":"; texto todas.
    ''' </summary>
    Private Function Acepta(ByVal c As Char) As Boolean
        If Char.IsControl(c) Then Return True
        Dim resto As String = txt.Text.Remove(txt.SelectionStart, txt.SelectionLength)
        Select Case auxTipo
            Case TipoDato.Numero
                If Char.IsDigit(c) OrElse Char.IsLetter(c) OrElse resto.Any(AddressOf Char.IsLetter) Then Return True
                If c = "."c Then Return Not resto.Contains(".")
                Return c = "-"c AndAlso txt.SelectionStart = 0 AndAlso Not resto.Contains("-")
            Case TipoDato.Fecha
                Return Char.IsDigit(c) OrElse c = "/"c OrElse c = "-"c
            Case TipoDato.Hora
                Return Char.IsDigit(c) OrElse c = ":"c
        End Select
        Return True
    End Function

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt.KeyDown
        RaiseEvent KeyPush(e)
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            RaiseEvent Avanza()
        ElseIf Not Acepta(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt.GotFocus
        txt.SelectAll()
        RaiseEvent txtGotFocus()
    End Sub

    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt.LostFocus
        ActualizaDato()
        RaiseEvent txtLostFocus()
    End Sub

    Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn.Click
        RaiseEvent btnClick()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        txt.Focus()
    End Sub

    Public Sub New()
        InitializeComponent()
        Apariencia()
    End Sub
End Class
