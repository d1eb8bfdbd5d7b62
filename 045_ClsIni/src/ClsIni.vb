' Keeps settings in a plain text file with nothing cached between calls: GetString reads the whole
' file, and WriteString reads and rewrites it whole, on each call. Both walk the trimmed lines the
' same way. A line in brackets starts a section, and inside the chosen section the text before the
' first "=" is the key.
Imports System.IO
Imports System.Text

' The callers name the class without a namespace, so it stands in the global one.
Namespace Global

    ''' <summary>
    ''' Reads and writes one INI file ([SECCION] and CLAVE=VALOR lines). Sections and keys are found
    ''' without regard to case; a missing file, section or key gives the default.
    ''' </summary>
    Public Class ClsIni
        Public Property FileName As String

        Public Function GetString(ByVal Seccion As String, ByVal Clave As String, ByVal ValorDeft As String) As String
            If String.IsNullOrEmpty(FileName) OrElse Not File.Exists(FileName) Then Return ValorDeft
            Dim enSeccion As Boolean = False
            For Each linea As String In File.ReadAllLines(FileName, Encoding.Default)
                Dim texto As String = linea.Trim()
                If texto.StartsWith("[") AndAlso texto.EndsWith("]") Then
                    ' Every bracket line resets the flag, so a section name that appears twice is
                    ' searched in both places.
                    enSeccion = String.Equals(texto.Substring(1, texto.Length - 2).Trim(), Seccion, StringComparison.OrdinalIgnoreCase)
                ElseIf enSeccion AndAlso texto.Contains("=") Then
                    Dim posIgual As Integer = texto.IndexOf("="c)
                    If String.Equals(texto.Substring(0, posIgual).Trim(), Clave, StringComparison.OrdinalIgnoreCase) Then
                        ' The first match wins; the value is all text after the first "=", so
                        ' "A=b=c" gives "b=c".
                        Return texto.Substring(posIgual + 1).Trim()
                    End If
                End If
            Next
            Return ValorDeft
        End Function

        Public Sub WriteString(ByVal Seccion As String, ByVal Clave As String, ByVal Valor As String)
            Dim lineas As New List(Of String)
            If File.Exists(FileName) Then lineas.AddRange(File.ReadAllLines(FileName, Encoding.Default))
            Dim inicio As Integer = -1, fin As Integer = lineas.Count
            For i As Integer = 0 To lineas.Count - 1
                Dim texto As String = lineas(i).Trim()
                If texto.StartsWith("[") AndAlso texto.EndsWith("]") Then
                    ' Stops at the first header after the matched section, so WriteString only
                    ' looks in the first section of that name.
                    If inicio >= 0 Then fin = i : Exit For
                    If String.Equals(texto.Substring(1, texto.Length - 2).Trim(), Seccion, StringComparison.OrdinalIgnoreCase) Then inicio = i
                ElseIf inicio >= 0 AndAlso texto.Contains("=") AndAlso
                        String.Equals(texto.Substring(0, texto.IndexOf("="c)).Trim(), Clave, StringComparison.OrdinalIgnoreCase) Then
                    ' The line is rewritten as Clave=Valor with the caller's casing and no spaces
                    ' around "=".
                    lineas(i) = Clave & "=" & Valor
                    File.WriteAllLines(FileName, lineas, SinBOM())
                    Return
                End If
            Next
            If inicio < 0 Then
                lineas.Add("[" & Seccion & "]")
                fin = lineas.Count
            End If
            ' A missing section is appended with the key under it. An existing one gets the key
            ' before its next header: lines [A], X=1, [B] with Y written into A insert at index 2,
            ' before [B].
            lineas.Insert(fin, Clave & "=" & Valor)
            File.WriteAllLines(FileName, lineas, SinBOM())
        End Sub

        ' Encoding.Default without the byte-order mark that Mono's UTF-8 default writes.
        Private Shared Function SinBOM() As Encoding
            If TypeOf Encoding.Default Is UTF8Encoding Then Return New UTF8Encoding(False)
            Return Encoding.Default
        End Function
    End Class

End Namespace
