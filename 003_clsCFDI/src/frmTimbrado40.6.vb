' Spells a monetary amount out in Spanish words and handles a few label clicks on the form.
' EnLetras works only from its argument. It splits the formatted amount into integer and cents
' text, then walks the integer digits from the highest place down, joining hundreds, tens and unit
' words with "mil" and "millón"/"millones". The cents come last as a fraction over 100.
' lblVigencia_Click sets the form-level field nombreDelArchivoXMLTimbrado and only then calls
' Adenda, so Adenda runs with that path already assigned; the other handlers just enable input
' controls.
Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns a fixed file path to the shared field before calling Adenda; reversing the two lines
    ''' would run Adenda with whatever value the field held before.
    ''' </summary>
    Private Sub lblVigencia_Click(sender As Object, e As EventArgs) Handles lblVigencia.Click
        nombreDelArchivoXMLTimbrado = "c:\XML\" & "P282.xml"
        Adenda()
    End Sub
    ''' <summary>
    ''' Members start at 1, so a default (zero) value of this enum matches neither ingreso nor
    ''' egreso.
    ''' </summary>
    Public Enum tipoTimbrado
        ingreso = 1
        egreso = 2
    End Enum


    Private Structure tComplemento
        Dim CLAVEPRODSERV As String
        Dim CLAVEUNIDAD As String
    End Structure

    Private Structure tDescripcion
        Dim DESCRIPCIONCLAVE As String
        Dim DESCRIPCIONUNIDAD As String
    End Structure

    ''' <summary>
    ''' Returns the amount in Spanish words, for example 1250.5 gives "Un mil doscientos cincuenta
    ''' pesos 50/100 M.N ". Integer parts outside ±999999999 give an empty string. Bandera carries
    ''' state between the tens and units steps, so the digit loop must run from left to right.
    ''' </summary>
    Function EnLetras(Monto As Double) As String
        Dim Fraccion As String
        Dim Millones As String
        Dim Miles As String
        Dim Aux As String
        Dim Letras As String
        Dim Bandera As String
        Dim CentenaInd As Integer
        Dim Centena As String
        Dim Decena As String
        Dim Unidad As String
        Dim Resultado As String
        Dim I As Integer
        ' The format rounds to exactly two decimals and drops thousands separators, so the text is
        ' an optional minus sign, the digits, a point and two digits, as in "-3.25".
        Aux = Monto.ToString("####0.00")

        Bandera = "N"
        ' Characters before the point, including any minus sign, go to Millones; those after it go
        ' to Fraccion. With "1250.50" this gives Millones "1250" and Fraccion "50".
        For I = 1 To Len(Aux)
            If Mid(Aux, I, 1) = "." Then
                Bandera = "S"
            Else
                If Bandera = "N" Then
                    Millones = Millones & Mid(Aux, I, 1)
                Else
                    Fraccion = Fraccion & Mid(Aux, I, 1)
                End If
            End If
        Next I
        ' Keeps the cents at two digits, so a lone "5" reads as 50 hundredths.
        If Len(Fraccion) = 1 Then Fraccion = Fraccion & "0"

        ' Bandera is reused here with a new meaning: "S" tells the next unit digit to add no word,
        ' because the tens word (diez to quince, veinte, treinta and so on) already covers it.
        Bandera = "N"
        ' Val always reads a point as the decimal separator.
        If Val(Aux) >= -999999999 And Val(Aux) <= 999999999 Then
            For I = Len(Millones) To 1 Step -1
                CentenaInd = (Len(Millones) - (I - 1))
                Select Case I
                    ' Hundreds places. A "0" digit adds nothing, and so does a minus sign landing
                    ' here.
                    Case 3, 6, 9
                        Centena = Mid(Millones, CentenaInd, 1)
                        If Centena = "1" Then
                            ' Only an exact hundred, with both following digits "0", is "cien". So
                            ' 100 is "cien" and 115 is "ciento quince".
                            If Mid(Millones, CentenaInd + 1, 1) = "0" And Mid(Millones, CentenaInd + 2, 1) = "0" Then
                                Miles = Miles & "cien "
                            Else
                                Miles = Miles & "ciento "
                            End If
                        ElseIf Centena = "2" Then
                            Miles = Miles & "doscientos "
                        ElseIf Centena = "3" Then
                            Miles = Miles & "trescientos "
                        ElseIf Centena = "4" Then
                            Miles = Miles & "cuatrocientos "
                        ElseIf Centena = "5" Then
                            Miles = Miles & "quinientos "
                        ElseIf Centena = "6" Then
                            Miles = Miles & "seiscientos "
                        ElseIf Centena = "7" Then
                            Miles = Miles & "setecientos "
                        ElseIf Centena = "8" Then
                            Miles = Miles & "ochocientos "
                        ElseIf Centena = "9" Then
                            Miles = Miles & "novecientos "
                        End If
                    ' Tens places. Each branch peeks at the next digit, which is the unit of the
                    ' same group, and sets Bandera for the units step that follows.
                    Case 2, 5, 8
                        Decena = Mid(Millones, CentenaInd, 1)
                        If Decena = "1" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Bandera = "S"
                                Miles = Miles & "diez "
                            End If
                            If Mid(Millones, CentenaInd + 1, 1) = "1" Then
                                Bandera = "S"
                                Miles = Miles & "once "
                            End If
                            If Mid(Millones, CentenaInd + 1, 1) = "2" Then
                                Bandera = "S"
                                Miles = Miles & "doce "
                            End If
                            If Mid(Millones, CentenaInd + 1, 1) = "3" Then
                                Bandera = "S"
                                Miles = Miles & "trece "
                            End If
                            If Mid(Millones, CentenaInd + 1, 1) = "4" Then
                                Bandera = "S"
                                Miles = Miles & "catorce "
                            End If
                            If Mid(Millones, CentenaInd + 1, 1) = "5" Then
                                Bandera = "S"
                                Miles = Miles & "quince "
                            End If
                            ' This is a string comparison, so "6" to "9" pass. "dieci" carries no
                            ' trailing space, so the unit word is appended directly, as in "dieci"
                            ' & "seis " = "dieciseis ".
                            If Mid(Millones, CentenaInd + 1, 1) > "5" Then
                                Bandera = "N"
                                Miles = Miles & "dieci"
                            End If
                        ElseIf Decena = "2" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "veinte "
                                Bandera = "S"
                            Else
                                ' Like "dieci", "veinti" is joined to the unit word with no space,
                                ' so 21 becomes "veintiuno " and 23 becomes "veintitres ".
                                Miles = Miles & "veinti"
                                Bandera = "N"
                            End If
                        ElseIf Decena = "3" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "treinta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "treinta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "4" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "cuarenta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "cuarenta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "5" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "cincuenta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "cincuenta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "6" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "sesenta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "sesenta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "7" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "setenta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "setenta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "8" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "ochenta "
                                Bandera = "S"
                            Else
                                Miles = Miles & "ochenta y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "9" Then
                            If Mid(Millones, CentenaInd + 1, 1) = "0" Then
                                Miles = Miles & "noventa "
                                Bandera = "S"
                            Else
                                Miles = Miles & "noventa y "
                                Bandera = "N"
                            End If
                        ElseIf Decena = "0" Then
                            ' A zero tens digit lets the unit word through. A minus sign in this
                            ' place matches no branch and leaves Bandera as it was, "N" from the
                            ' reset above, so "-5" still reads "cinco".
                            Bandera = "N"
                        End If
                    ' Unit places. A word is added only when Bandera is "N". Zero adds nothing, so
                    ' 20 gives just "veinte ".
                    Case 1, 4, 7
                        Unidad = Mid(Millones, CentenaInd, 1)
                        If Unidad = "1" Then
                            If Bandera = "N" Then
                                ' Only the last digit of the amount is "uno". At the thousands or
                                ' millions place the shorter "un" is used, which gives "un mil"
                                ' for 1000 and "un millón" for 1000000.
                                If I = 1 Then
                                    Miles = Miles & "uno "
                                Else
                                    Miles = Miles & "un "
                                End If
                            End If
                        ElseIf Unidad = "2" Then
                            If Bandera = "N" Then
                                Miles = Miles & "dos "
                            End If
                        ElseIf Unidad = "3" Then
                            If Bandera = "N" Then
                                Miles = Miles & "tres "
                            End If
                        ElseIf Unidad = "4" Then
                            If Bandera = "N" Then
                                Miles = Miles & "cuatro "
                            End If
                        ElseIf Unidad = "5" Then
                            If Bandera = "N" Then
                                Miles = Miles & "cinco "
                            End If
                        ElseIf Unidad = "6" Then
                            If Bandera = "N" Then
                                Miles = Miles & "seis "
                            End If
                        ElseIf Unidad = "7" Then
                            If Bandera = "N" Then
                                Miles = Miles & "siete "
                            End If
                        ElseIf Unidad = "8" Then
                            If Bandera = "N" Then
                                Miles = Miles & "ocho "
                            End If
                        ElseIf Unidad = "9" Then
                            If Bandera = "N" Then
                                Miles = Miles & "nueve "
                            End If
                        End If
                End Select
                If I = 4 And Mid(Millones, CentenaInd, 1) <> "-" Then
                    ' "mil" is added unless this place holds the minus sign, or the amount has
                    ' millions and its thousands group is all zeros. Mid(Millones, Len - 5, 3) takes
                    ' those three digits, so 5000000 gives "cinco millones" with no "mil".
                    If Len(Millones) <= 6 OrElse Mid(Millones, Len(Millones) - 5, 3) <> "000" Then Miles = Miles & "mil "
                End If
                If I = 7 And Mid(Millones, CentenaInd, 1) <> "-" Then
                    ' "millón" is used only when the integer text is exactly seven characters and
                    ' starts with "1". Every other digit reaching this place gets "millones".
                    If Len(Millones) = 7 And Mid(Millones, 1, 1) = "1" Then
                        Miles = Miles & "millón "
                    Else
                        Miles = Miles & "millones "
                    End If
                End If
            Next I
            ' The integer part 0 produces no words in the loop, so "cero" is put in its place.
            If Miles = "" Then Miles = "cero "
            ' Miles already ends with a space, so the result holds two spaces before "pesos".
            Miles = Miles & " pesos "
            If Fraccion <> "" Then
                ' Negative amounts get a different shape. For -3.25 the result is "Menos tres
                ' pesos con 25", with "con" and no "/100 M.N" suffix.
                If Mid(Millones, 1, 1) = "-" Then
                    Resultado = "menos " & Miles & "con " & Fraccion
                Else
                    Resultado = Miles & Fraccion & "/100 M.N "
                End If
            Else
                If Mid(Millones, 1, 1) = "-" Then
                    Resultado = "menos " & Miles
                Else
                    Resultado = Miles
                End If
            End If
        Else
            ' Integer parts beyond nine digits give an empty result, which the capitalization step
            ' below skips.
            Resultado = ""
        End If
        If Len(Resultado) > 0 Then
            ' The Mid statement replaces the first character in place, which capitalizes only that
            ' one letter.
            Mid(Resultado, 1, 1) = UCase(Mid(Resultado, 1, 1))
        End If
        EnLetras = Resultado
    End Function

    ''' <summary>
    ''' Clicking this label turns on the cboForma combo box. No condition is checked first.
    ''' </summary>
    Private Sub Label45_Click(sender As Object, e As EventArgs) Handles Label45.Click
        cboForma.Enabled = True
    End Sub

    ''' <summary>
    ''' Clicking this label turns on both option buttons together.
    ''' </summary>
    Private Sub Label56_Click(sender As Object, e As EventArgs) Handles Label56.Click
        optUnaSola.Enabled = True
        optParcialidades.Enabled = True
    End Sub

End Class
