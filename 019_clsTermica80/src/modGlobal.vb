' Provides shared helpers for locating files, reading and writing INI keys, and writing money
' amounts in words. AppPath returns the folder of the assembly holding this module, and the INI
' helpers create a new ClsIni for each call, so no file state is kept between reads or writes.
' EnLetras first splits a two-decimal rendering of the amount into integer and cent digits. It
' then walks the integer digits from the most significant down, emitting hundreds, tens and units
' words per group of three and adding "mil" or "millón"/"millones" at group boundaries.
Imports Microsoft.VisualBasic
Imports System.Reflection

Module modGlobal
    ''' <summary>
    ''' Location is the path of the assembly containing this module, so files are looked up beside
    ''' it rather than in the current directory.
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' A new ClsIni is pointed at Archivo for each call, and ValorDeft is handed to GetString as
    ''' the fallback for the key.
    ''' </summary>
    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, Optional ByVal ValorDeft As String = "") As String
        Dim IniFile As New ClsIni
        IniFile.FileName = Archivo
        ObtenerDatosIni = IniFile.GetString(Seccion, Campo, ValorDeft)
        IniFile = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim IniFile As New ClsIni
        IniFile.FileName = Archivo
        IniFile.WriteString(Seccion, Campo, Valor)
        IniFile = Nothing
    End Sub

    ''' <summary>
    ''' Example: 1534.5 becomes "Un mil quinientos treinta y cuatro  pesos 50/100 M.N ", with two
    ''' spaces before "pesos" and a trailing space; a negative amount ends as "pesos con NN" after a
    ''' "Menos" prefix; amounts beyond ±999,999,999 return an empty string.
    ''' </summary>
    Public Function EnLetras(ByVal Monto As Double) As String
        Dim Centa As String, Pesos As String, StrMonto As String
        Dim cents As String
        Dim G, N, VA As Integer, Letras As String, CAD As String

        ' The format gives at least one integer digit and exactly two decimals, e.g. 7 becomes
        ' "7.00" and 0.456 becomes "0.46", so Centa ends up with two digits.
        StrMonto = Monto.ToString("####0.00")
        cents = "N"
        ' Characters before the "." go to Pesos, including any leading "-", and those after it go
        ' to Centa; here cents only marks which side of the point the loop has reached.
        For N = 1 To Len(StrMonto)
            If Mid(StrMonto, N, 1) = "." Then
                cents = "S"
            Else
                If cents = "N" Then
                    Pesos = Pesos & Mid(StrMonto, N, 1)
                Else
                    Centa = Centa & Mid(StrMonto, N, 1)
                End If
            End If
        Next
        If Len(Centa) = 1 Then
            Centa = Centa + "0"
        End If
        Letras = ""

        ' From here on cents is reused: "S" means the tens digit already produced the whole
        ' two-digit word, so the following units digit must add nothing, while "N" means the units
        ' word is still needed.
        cents = "N"
        If Val(StrMonto) >= -999999999 And Val(StrMonto) <= 999999999 Then
            ' G is the digit's position from the right (1 = units) and VA its index from the left;
            ' for Pesos "1534", G = 4 gives VA = 1, the digit "1".
            For G = Len(Pesos) To 1 Step -1
                VA = Len(Pesos) - (G - 1)

                ' G - 1 picks the digit's role inside its group of three: 8, 5 and 2 are hundreds,
                ' 7, 4 and 1 tens, and 6, 3 and 0 units, across the millions, thousands and units
                ' groups.
                Select Case G - 1
                    Case 8, 5, 2
                        Select Case Mid(Pesos, VA, 1)
                            Case "1"
                                ' Within the group, "1" followed by "00" is "cien" (100 gives
                                ' "cien"); any other pair gives "ciento", e.g. 150 gives "ciento
                                ' cincuenta".
                                If Mid(Pesos, VA + 1, 1) = "0" And Mid(Pesos, VA + 2, 1) = "0" Then
                                    Letras = Letras + "cien "
                                Else
                                    Letras = Letras + "ciento "
                                End If
                            Case "2"
                                Letras = Letras + "doscientos "
                            Case "3"
                                Letras = Letras + "trescientos "
                            Case "4"
                                Letras = Letras + "cuatrocientos "
                            Case "5"
                                Letras = Letras + "quinientos "
                            Case "6"
                                Letras = Letras + "seiscientos "
                            Case "7"
                                Letras = Letras + "setecientos "
                            Case "8"
                                Letras = Letras + "ochocientos "
                            Case "9"
                                Letras = Letras + "novecientos "
                        End Select
                    ' Values 10 to 15 write the full word and set cents to "S"; 16 to 19 write
                    ' "dieci" and leave "N" so the units digit completes it, e.g. 17 gives "dieci"
                    ' + "siete " = "diecisiete ".
                    Case 7, 4, 1
                        Select Case Mid(Pesos, VA, 1)
                            Case "1"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    cents = "S"
                                    Letras = Letras + "diez "
                                End If
                                If Mid(Pesos, VA + 1, 1) = "1" Then
                                    cents = "S"
                                    Letras = Letras + "once "
                                End If
                                If Mid(Pesos, VA + 1, 1) = "2" Then
                                    cents = "S"
                                    Letras = Letras + "doce "
                                End If
                                If Mid(Pesos, VA + 1, 1) = "3" Then
                                    cents = "S"
                                    Letras = Letras + "trece "
                                End If
                                If Mid(Pesos, VA + 1, 1) = "4" Then
                                    cents = "S"
                                    Letras = Letras + "catorce "
                                End If
                                If Mid(Pesos, VA + 1, 1) = "5" Then
                                    cents = "S"
                                    Letras = Letras + "quince "
                                End If
                                If Mid(Pesos, VA + 1, 1) > "5" Then
                                    cents = "N"
                                    Letras = Letras + "dieci"
                                End If
                            ' Values 21 to 29 likewise glue the units word onto "veinti", e.g. 23
                            ' gives "veintitres ".
                            Case "2"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "veinte "
                                    cents = "S"
                                Else
                                    Letras = Letras + "veinti"
                                    cents = "N"
                                End If
                            ' From 30 up the tens word stands apart and is joined by "y", e.g. 34
                            ' gives "treinta y cuatro ".
                            Case "3"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "treinta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "treinta y "
                                    cents = "N"
                                End If
                            Case "4"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "cuarenta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "cuarenta y "
                                    cents = "N"
                                End If
                            Case "5"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "cincuenta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "cincuenta y "
                                    cents = "N"
                                End If
                            Case "6"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "sesenta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "sesenta y "
                                    cents = "N"
                                End If
                            Case "7"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "setenta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "setenta y "
                                    cents = "N"
                                End If
                            Case "8"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "ochenta "
                                    cents = "S"
                                Else
                                    Letras = Letras + "ochenta y "
                                    cents = "N"
                                End If
                            Case "9"
                                If Mid(Pesos, VA + 1, 1) = "0" Then
                                    Letras = Letras + "noventa "
                                    cents = "S"
                                Else
                                    Letras = Letras + "noventa y "
                                    cents = "N"
                                End If
                            ' A tens digit of 0 resets cents so the units digit of the group is
                            ' still spelled, e.g. 105 gives "ciento cinco ".
                            Case "0"
                                cents = "N"
                        End Select
                    ' A units digit of 0 adds nothing; an amount of 0 gets "cero" after the loop.
                    Case 6, 3, 0
                        ' When the leading group has one digit, no tens digit has run before it,
                        ' so cents still holds the "N" set before the loop.
                        Select Case Mid(Pesos, VA, 1)
                            Case "1"
                                If cents = "N" Then
                                    ' Only the final units digit says "uno"; before "mil" or
                                    ' "millón" it is "un", e.g. 21 gives "veintiuno " but 21000
                                    ' gives "veintiun mil ".
                                    If G = 1 Then
                                        Letras = Letras + "uno "
                                    Else
                                        Letras = Letras + "un "
                                    End If
                                End If
                            Case "2"
                                If cents = "N" Then
                                    Letras = Letras + "dos "
                                End If
                            Case "3"
                                If cents = "N" Then
                                    Letras = Letras + "tres "
                                End If
                            Case "4"
                                If cents = "N" Then
                                    Letras = Letras + "cuatro "
                                End If
                            Case "5"
                                If cents = "N" Then
                                    Letras = Letras + "cinco "
                                End If
                            Case "6"
                                If cents = "N" Then
                                    Letras = Letras + "seis "
                                End If
                            Case "7"
                                If cents = "N" Then
                                    Letras = Letras + "siete "
                                End If
                            Case "8"
                                If cents = "N" Then
                                    Letras = Letras + "ocho "
                                End If
                            Case "9"
                                If cents = "N" Then
                                    Letras = Letras + "nueve "
                                End If
                        End Select
                End Select

                ' "mil " is checked only when there are at least four characters. Up to six
                ' characters, it is always written. For longer amounts, it is skipped when
                ' the thousands group (positions 4 to 6 from the right) is all "0", e.g.
                ' 100000000 gives "cien millones".
                If G = 4 Then
                    If Len(Pesos) <= 6 OrElse Mid(Pesos, Len(Pesos) - 5, 3) <> "000" Then
                        Letras = Letras + "mil "
                    End If
                End If

                ' The millions word is written at G = 7 whatever the digits: "millón" only when
                ' Pesos is seven characters starting with "1", e.g. 1000000 gives "un millón " and
                ' 3000000 gives "tres millones ".
                If G = 7 Then
                    If Len(Pesos) = 7 And Mid(Pesos, 1, 1) = "1" Then
                        Letras = Letras + "millón "
                    Else
                        Letras = Letras + "millones "
                    End If
                End If
            Next
            ' An integer part of 0 writes no words, so "cero " is used; 0.5 becomes "Cero  pesos
            ' 50/100 M.N ".
            If Letras = "" Then Letras = "cero "
            Letras = Letras + " pesos "
            If Centa <> "" Then
                ' A leading "-" in Pesos matches no digit case, so it adds no words inside the
                ' loop and becomes the "menos " prefix here.
                If Mid(Pesos, 1, 1) = "-" Then
                    CAD = "menos " + Letras + "con " + Centa
                Else
                    CAD = Letras + Centa + "/100 M.N "
                End If
            Else
                If Mid(Pesos, 1, 1) = "-" Then
                    CAD = "menos " + Letras
                Else
                    CAD = Letras
                End If
            End If
        Else
            CAD = ""
        End If

        ' The Mid statement overwrites the first character in place, capitalising the sentence.
        If Len(CAD) > 0 Then Mid(CAD, 1, 1) = UCase(Mid(CAD, 1, 1))
        EnLetras = CAD
    End Function
End Module
