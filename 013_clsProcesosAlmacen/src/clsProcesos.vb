''' <summary>
''' The warehouse part's entry: the documents list, and the entry/exit document screen for a new document of a
''' type (Proceso) or for a saved one to see or cancel (Mostrar).
''' </summary>
Public Class clsProcesos
    Public Sub New()
        DatosINI()
    End Sub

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
        frmlstAlmacen = New frmListadoAlmacen
        frmlstAlmacen.Show()
    End Sub

    Public Sub Mostrar()
        FormaESAlmacen20 = New frmESAlmacen20
        FormaESAlmacen20.Documento = varDocumento
        FormaESAlmacen20.Editar = varEditar
        FormaESAlmacen20.Cancelar = varCancelar
        FormaESAlmacen20.Folio = varFolio
        FormaESAlmacen20.Show()
    End Sub

    Public Sub Proceso(ByVal Documento As String)
        varDocumento = Documento
        varEditar = False
        varCancelar = False
        varFolio = 0
        Mostrar()
    End Sub
End Class
