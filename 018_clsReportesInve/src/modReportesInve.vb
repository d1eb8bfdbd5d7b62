''' <summary>
''' What the report forms use unqualified: the INI helpers, the message box, today's date and the
''' combo search.
''' </summary>
Module modReportesInve

    Public Mensaje As New clsMensaje.clsMensaje
    Public Acceso As New clsAccesos.clsAcceso

    ''' <summary>
    ''' The folder of this library, with no trailing separator; callers add "\Conf.ini".
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim INI As New ClsIni
        INI.FileName = Archivo
        ObtenerDatosIni = INI.GetString(Seccion, Campo, ValorDeft)
        INI = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim INI As New ClsIni
        INI.FileName = Archivo
        INI.WriteString(Seccion, Campo, Valor)
        INI = Nothing
    End Sub

    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

    ''' <summary>
    ''' Selects the first item of the combo whose text is Buscar (ignoring case); the selection is left
    ''' as it was when there is none.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i As Integer = 0 To objCombo.Items.Count - 1
            If String.Equals(objCombo.Items(i).ToString(), Buscar, StringComparison.OrdinalIgnoreCase) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

End Module
