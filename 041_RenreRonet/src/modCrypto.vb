Imports System.IO.IsolatedStorage
Imports System.Text
Imports System.Security.Cryptography
Imports System.Math

Module modCrypto

    Public Function Encriptar(ByVal Input As String) As String
        Dim Llave() As Byte
        Dim IV() As Byte
        Dim OutputBytes() As Byte

        'COnvertir los datos a bytes
        IV = Encoding.ASCII.GetBytes("CHANGEIV")
        Llave = Convert.FromBase64String("<TRIPLEDES_KEY_BASE64>")
        OutputBytes = Encoding.UTF8.GetBytes(Input)

        'Declarar el servicio
        Dim objServicio As New TripleDESCryptoServiceProvider

        'Asignar la llave y el vector de inicio
        objServicio.Key = Llave
        objServicio.IV = IV

        'Encriptar
        Return Convert.ToBase64String(objServicio.CreateEncryptor().TransformFinalBlock(OutputBytes, 0, OutputBytes.Length))
    End Function

    Public Function Desencriptar(ByVal Input As String) As String
        Dim Llave() As Byte
        Dim IV() As Byte
        Dim Result() As Byte

        'Asignar la llave e inicializar al servicio
        IV = Encoding.ASCII.GetBytes("CHANGEIV")
        Llave = Convert.FromBase64String("<TRIPLEDES_KEY_BASE64>")
        Result = Convert.FromBase64String(Input)

        Dim objServicio As New TripleDESCryptoServiceProvider

        'Asignar la llave y el vector de inicio
        objServicio.Key = Llave
        objServicio.IV = IV

        'Desencriptar
        Return Encoding.UTF8.GetString(objServicio.CreateDecryptor().TransformFinalBlock(Result, 0, Result.Length))
    End Function
End Module
