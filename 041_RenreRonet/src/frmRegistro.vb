' Reads the processor IDs and baseboard serial numbers through WMI and encodes text with a
' character substitution between two alphabets. Each character found in the search alphabet is
' replaced by the character of the encoding alphabet at a position shifted by the input length
' plus the character's index. Decoding undoes that shift, and characters outside the alphabets
' pass through unchanged. The button joins the two hardware strings, encodes them, then decodes
' the result.
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System

Public Class frmRegistro

    ''' <summary>
    ''' Encoding looks characters up here and decoding returns characters from here, so both
    ''' alphabets are indexed over the same range.
    ''' </summary>
    Public patron_busqueda As String = "0ABIZ2ÑebDNOEcwGl6oSñixq1..."
    Public Patron_encripta As String = "vQÑO8dk1VgIPZxAR3UsLD6XBz..."
    '
    Private Function CpuId() As String
        Dim CPUInfo As String
        Dim moProcesssor As Object
        Dim mogProcessorClass As Object
        Dim strComputer As String = "."
        moProcesssor = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        mogProcessorClass = moProcesssor.ExecQuery("Select * from Win32_Processor")

        CPUInfo = ""
        For Each objItem In mogProcessorClass
            CPUInfo = CPUInfo & ", " & objItem.ProcessorId
        Next
        ' Each value is preceded by ", ", so dropping two characters removes the leading
        ' separator: IDs A and B give ", A, B", then "A, B". With no processors the string stays
        ' empty.
        If CPUInfo.Length > 0 Then CPUInfo = CPUInfo.Substring(2)
        Return CPUInfo

    End Function

    Private Function SystemSerialNumber() As String
        ' Get Motherboard's Serial Number
        Dim WMI As Object = GetObject("WinMgmts:")
        Dim instances As Object
        Dim item As Object
        Dim val As String = ""
        instances = WMI.InstancesOf("Win32_BaseBoard")
        For Each item In instances
            val = val & (", " & item.SerialNumber)
        Next
        If val.Length > 0 Then val = val.Substring(2)
        Return val
    End Function
    '
 
    Public Function EncriptarCadena(ByVal cadena As String) As String
        Dim res As String
        ' res starts as Nothing, so empty input returns Nothing rather than an empty string.
        For i = 0 To cadena.Length - 1
            res = res & EncriptarCaracter(cadena.Substring(i, 1), cadena.Length, i)
        Next
        Return res
    End Function
    Private Function EncriptarCaracter(ByVal caracter As String, ByVal variable As Integer, ByVal a_indice As Integer) As String
        If patron_busqueda.IndexOf(caracter) <> -1 Then
            ' For example, a character at alphabet position 3, in a 5-character input at index 1,
            ' maps to position 3+5+1 = 9, wrapped by the alphabet length.
            Dim indice As Integer = (patron_busqueda.IndexOf(caracter) + variable + a_indice) Mod patron_busqueda.Length
            Return Patron_encripta.Substring(indice, 1)
        Else
            Return caracter
        End If
    End Function

    Public Function DesEncriptarCadena(ByVal cadena As String) As String
        Dim res As String
        For i = 0 To cadena.Length - 1
            res = res & DesEncriptarCaracter(cadena.Substring(i, 1), cadena.Length, i)
        Next
        Return res
    End Function
    Private Function DesEncriptarCaracter(ByVal caracter As String, ByVal variable As Integer, ByVal a_indice As Integer) As String
        If Patron_encripta.IndexOf(caracter) <> -1 Then
            Dim indice As Integer
            ' VB's Mod keeps the sign of the dividend, so a negative difference is wrapped by
            ' adding the alphabet length. A difference of exactly 0 also takes this branch.
            If (Patron_encripta.IndexOf(caracter) - variable - a_indice) > 0 Then
                indice = (Patron_encripta.IndexOf(caracter) - variable - a_indice) Mod Patron_encripta.Length
            Else
                indice = patron_busqueda.Length + ((Patron_encripta.IndexOf(caracter) - variable - a_indice) Mod Patron_encripta.Length)
            End If
            ' Brings the result of the else branch back into range, so a difference of 0 becomes 0
            ' and not the alphabet length.
            indice = indice Mod Patron_encripta.Length
            Return patron_busqueda.Substring(indice, 1)
        Else
            Return caracter
        End If
    End Function
    '
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The CPU and board strings are joined with no separator between them.
        Dim cadena As String = CpuId() & SystemSerialNumber()
        Dim cadena_encriptada As String = EncriptarCadena(cadena)
        cadena_encriptada = DesEncriptarCadena(cadena_encriptada)
    End Sub

End Class
