''' <summary>
''' Module holding form instances and an access object shared across the program, plus small
''' helpers: the application folder, reading and writing one INI value through ClsIni, turning a hex
''' color string into a Color, and selecting a combo box item by its text. Each INI helper creates a
''' new ClsIni and sets FileName before it reads or writes a key.
''' </summary>
Module modGlobal
    Public MainForm As New frmContenedor
    ''' <summary>
    ''' Looked up by name among the open forms when the module first initializes, so it is Nothing
    ''' if that form isn't open then.
    ''' </summary>
    Public MenuP As Form = Application.OpenForms("frmMenuPrincipal")
    Public Ventas As New frmVentas
    Public Utilidades As frmUtilidades
    Public Tops As frmTops
    Public Kardex As frmKardex
    Public Relaciones As frmRelaciones
    Public Acceso As New clsAccesos.clsAcceso

    Public Function AppPath() As String
        Dim Ubi As String
        Ubi = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' The assembly's folder, without a trailing separator.
        Return System.IO.Path.GetDirectoryName(Ubi)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim _IniFile As New ClsIni
        _IniFile.FileName = Archivo
        ObtenerDatosIni = _IniFile.GetString(Seccion, Campo, ValorDeft)
        _IniFile = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim _IniFile As New ClsIni
        _IniFile.FileName = Archivo
        _IniFile.WriteString(Seccion, Campo, Valor)
        _IniFile = Nothing
    End Sub


    Public Function ConvertToRbg(ByVal HexColor As String) As System.Drawing.Color
        Dim R As String
        Dim G As String
        Dim B As String

        HexColor = Replace(HexColor, "#", "")

        ' Mid takes two characters from the 1-based positions 1, 3 and 5; for example "#FF8000"
        ' gives R 255, G 128, B 0.
        R = Val("&H" + Mid(HexColor, 1, 2))
        G = Val("&H" + Mid(HexColor, 3, 2))
        B = Val("&H" + Mid(HexColor, 5, 2))

        Return Color.FromArgb(R, G, B)
    End Function

    Public Sub BuscaEnCombo(ByVal objCombo As Windows.Forms.ComboBox, ByVal Buscar As String)
        Dim I As Integer
        For I = 0 To objCombo.Items.Count - 1
            ' Only the first matching item is selected; if none matches, the current selection is
            ' left unchanged.
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next
    End Sub


End Module
