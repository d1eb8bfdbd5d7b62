''' <summary>
''' The answer to one movement sent to the cloud: the ID the server gave it (0 when it failed)
''' and the server's or the error's message.
''' </summary>
Public Class clsMensaje
    Public ID As Long
    Public Mensaje As String
End Class
