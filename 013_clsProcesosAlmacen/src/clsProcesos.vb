''' <summary>
''' The warehouse part's entry: the documents list, and the entry/exit document screen for a new document of a
''' type (Proceso) or for a saved one to see or cancel (Mostrar).
''' </summary>
Public Class clsProcesos
    ''' <summary>
    ''' DatosINI runs on every construction, before any property is set or any screen is opened.
    ''' </summary>
    Public Sub New()
        DatosINI()
    End Sub

    ''' <summary>
    ''' Editar, Cancelar, Documento and Folio are copied onto the screen that Mostrar opens, so they
    ''' must be set before calling it.
    ''' </summary>
    Public Property Editar() As Boolean
        Get
            Return varEditar
        End Get
        Set(ByVal Value As Boolean)
            varEditar = Value
        End Set
    End Property

    Public Property Cancelar() As Boolean
        Get
            Return varCancelar
        End Get
        Set(ByVal Value As Boolean)
            varCancelar = Value
        End Set
    End Property

    Public Property Documento() As String
        Get
            Return varDocumento
        End Get
        Set(ByVal Value As String)
            varDocumento = Value
        End Set
    End Property

    Public Property Folio() As Long
        Get
            Return varFolio
        End Get
        Set(ByVal Value As Long)
            varFolio = Value
        End Set
    End Property

    Public Sub VerListado()
        ' Each call creates a new list form and stores it in frmlstAlmacen, replacing the previous
        ' reference.
        frmlstAlmacen = New frmListadoAlmacen
        frmlstAlmacen.Show()
    End Sub

    Public Sub Mostrar()
        ' A document whose concept moves no stock (Def_Doctos AFECTA_INV 0) opens the neutral screen.
        If AfectaInv(varDocumento) = 0 Then
            FormaESAlmacen = New frmDoctoNeutro
            FormaESAlmacen.Documento = varDocumento
            FormaESAlmacen.Editar = varEditar
            FormaESAlmacen.Cancelar = varCancelar
            FormaESAlmacen.Folio = varFolio
            FormaESAlmacen.Show()
            Exit Sub
        End If
        ' Every other document, including any whose AFECTA_INV could not be read, opens
        ' frmESAlmacen20 with the same four values.
        FormaESAlmacen20 = New frmESAlmacen20
        FormaESAlmacen20.Documento = varDocumento
        FormaESAlmacen20.Editar = varEditar
        FormaESAlmacen20.Cancelar = varCancelar
        FormaESAlmacen20.Folio = varFolio
        FormaESAlmacen20.Show()
    End Sub

    Private Function AfectaInv(ByVal Documento As String) As Integer
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        ' Without a connection the result is 1, so the stock-moving screen opens.
        If Not Conexion.Conexion(Cnn) Then Return 1
        Dim Cmd As New SqlClient.SqlCommand("SELECT AFECTA_INV FROM DEF_DOCTOS WHERE CLAVE=@CLAVE", Cnn)
        Cmd.Parameters.AddWithValue("@CLAVE", Documento)
        Dim Valor As Object = Cmd.ExecuteScalar()
        Cnn.Close()
        ' An unknown CLAVE or a NULL value also gives 1. Any stored value other than 0 selects the
        ' stock screen as well.
        If Valor Is Nothing OrElse IsDBNull(Valor) Then Return 1
        Return CInt(Valor)
    End Function

    Public Sub Proceso(ByVal Documento As String)
        ' Proceso starts a new document: folio 0, with Editar and Cancelar off. It overwrites any
        ' values set through the properties before opening the screen.
        varDocumento = Documento
        varEditar = False
        varCancelar = False
        varFolio = 0
        Mostrar()
    End Sub
End Class
