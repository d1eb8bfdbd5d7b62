Imports System.Security
Imports System.Security.Cryptography

Public Class frmClave

    Private Sub btnGenerar_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerar.Click
        Dim Cadena As String
        Dim Descifrar As String
        Dim Llave As String
        Dim Cifrado As String

        ' Len treats Nothing as zero, so an unset Texto also fails this check. Each check focuses
        ' its own field and stops, so only the first missing value is reported.
        If Len(txtFolio.Texto) = 0 Then
            MsgBox("Debes especificar el número de folio.")
            txtFolio.Enfoca()
            Exit Sub
        End If

        If Len(txtCliente.Texto) = 0 Then
            MsgBox("Debes especificar la clave del cliente.")
            txtCliente.Enfoca()
            Exit Sub
        End If


        ''Generamos una llave valida
        Llave = GenerarLLave(New System.Security.Cryptography.RijndaelManaged, 256)
        ' The key is passed around as Base64 text, so each step can use its own RijndaelManaged
        ' instance.
        Cadena = "94420252"

        ''Cifrar el Archivo
        ''Con este proceso obtenemos la cadena ciffrada que es la que esta en la URL
        Cifrado = Cifrar(Cadena, New System.Security.Cryptography.RijndaelManaged, Llave)
        ' The sample has 8 UTF-16 characters, which is 16 bytes. With padding that becomes 32
        ' bytes, shown as 44 Base64 characters.
        MsgBox(Cifrado)
        ''Decifrar el archivo
        ''Con este proceso obtenemos la cadena original que esta en la URL y la obtenemos desde PHP 
        Descifrar = Decifrar(Cifrado, New System.Security.Cryptography.RijndaelManaged, Llave)

        MsgBox(Descifrar)

    End Sub

    ''' <summary>
    ''' ECB uses no IV, so the key alone is enough to decrypt. Decifrar must use the same key, mode
    ''' and Unicode encoding.
    ''' </summary>
    Public Shared Function Cifrar(ByVal mensaje As String, ByVal algoritmo As SymmetricAlgorithm, ByVal llave As String) As String
        ' Colocar llave (SymmetricAlgorithm)
        algoritmo.Key = Convert.FromBase64String(llave)
        ' Especificar modo de cifrado(SymmetricAlgorithm)
        algoritmo.Mode = Security.Cryptography.CipherMode.ECB
        ' Creamos nuestra variable TipoICryptoTransform
        Dim transformador As ICryptoTransform = algoritmo.CreateEncryptor()
        ' Necesitamos tener nuestro mensaje en bytes
        Dim origen() As Byte = System.Text.Encoding.Unicode.GetBytes(mensaje)
        ' Cifrar el mensaje en bytes
        Dim destino() As Byte = transformador.TransformFinalBlock(origen, 0, origen.Length)
        ' Regresar el mensaje cifrado 
        Return Convert.ToBase64String(destino)
    End Function

    ''' <summary>
    ''' mensaje must be Base64 text made by Cifrar. Anything else makes FromBase64String throw.
    ''' </summary>
    Public Shared Function Decifrar(ByVal mensaje As String, ByVal algoritmo As SymmetricAlgorithm, ByVal llave As String) As String
        ' Colocar llave de decifrado (SymmetricAlgorithm)
        algoritmo.Key = Convert.FromBase64String(llave)
        ' Especificar modo de decifrado (SymmetricAlgorithm)
        algoritmo.Mode = Security.Cryptography.CipherMode.ECB
        ' Creamos nuestra variable TipoICryptoTransform
        Dim transformador As ICryptoTransform = algoritmo.CreateDecryptor
        ' Necesitamos tener nuestro mensaje en bytes
        Dim origen() As Byte = Convert.FromBase64String(mensaje)
        ' Decifrar el mensaje en bytes
        Dim destino() As Byte = transformador.TransformFinalBlock(origen, 0, origen.Length)
        ' Regresar el mensaje decifrado 
        Return System.Text.Encoding.Unicode.GetString(destino)
    End Function

    ''' <summary>
    ''' tamano is in bits and must be a size the algorithm accepts, otherwise ArgumentException is
    ''' thrown.
    ''' </summary>
    Public Shared Function GenerarLLave(ByVal algoritmo As SymmetricAlgorithm, ByVal tamano As Integer) As String
        If algoritmo.ValidKeySize(tamano) Then
            algoritmo.KeySize = tamano
            algoritmo.GenerateKey()
            Return (Convert.ToBase64String(algoritmo.Key))
        Else
            Throw New ArgumentException("Tamaño de Llave Invalida")
        End If
    End Function

End Class
