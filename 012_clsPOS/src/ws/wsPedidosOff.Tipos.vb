' The web-service proxy's delegates and event-argument classes (the tail of the generated Reference.vb).
Namespace ws

    ''' <summary>
    ''' Handler type for the HelloWorld completion; its e carries the reply or the call's error.
    ''' </summary>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    Public Partial Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Holds the call's outputs; Result reads only the first element.
        ''' </summary>
        Private results() As Object
        ''' <summary>
        ''' Friend, so only code in this assembly builds it; the base class keeps the exception, the
        ''' cancelled flag and the caller's userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException if the call was
                ' cancelled and TargetInvocationException wrapping Error if it failed, so the
                ' reply is returned only after a successful call.
                Me.RaiseExceptionIfNecessary
                ' CType leaves Nothing as Nothing and throws InvalidCastException if the first
                ' output is not a String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' LeerSQL completion handler. Its e.Result returns the first output as a String under the same
    ''' checks as HelloWorld.
    ''' </summary>
    Public Delegate Sub LeerSQLCompletedEventHandler(ByVal sender As Object, ByVal e As LeerSQLCompletedEventArgs)

    Public Partial Class LeerSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Filled once by the constructor and only read afterwards, so Result always returns the
        ''' same value.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' Check e.Cancelled and e.Error before reading Result to avoid the exceptions it raises on
        ''' a cancelled or failed call.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaPrecios completion handler. Its userState lets a caller tell apart several of these
    ''' calls that are running at once.
    ''' </summary>
    Public Delegate Sub RegresaPreciosCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaPreciosCompletedEventArgs)

    Public Partial Class RegresaPreciosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' Reading Result on a failed call throws instead of returning an empty string.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' BajaInventarioI completion handler. Its args expose the reply only through Result, which is
    ''' typed String.
    ''' </summary>
    Public Delegate Sub BajaInventarioICompletedEventHandler(ByVal sender As Object, ByVal e As BajaInventarioICompletedEventArgs)

    Public Partial Class BajaInventarioICompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' The array passed in is kept as the same reference, not a copy.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaClientes completion handler. Its e also exposes Cancelled, Error and UserState from
    ''' AsyncCompletedEventArgs.
    ''' </summary>
    Public Delegate Sub RegresaClientesCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaClientesCompletedEventArgs)

    Public Partial Class RegresaClientesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' Read-only, so a handler cannot replace the reply.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaPedidos completion handler. Result is the string in results(0).
    ''' </summary>
    Public Delegate Sub RegresaPedidosCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaPedidosCompletedEventArgs)

    Public Partial Class RegresaPedidosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Only position 0 is used; any further elements are never read by this class.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaContenidoPedido completion handler; its args class follows the same results-array
    ''' layout.
    ''' </summary>
    Public Delegate Sub RegresaContenidoPedidoCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaContenidoPedidoCompletedEventArgs)

    Public Partial Class RegresaContenidoPedidoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' A cancelled call surfaces here as InvalidOperationException when Result is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The handler for the accented Descripción call; the accented name must match wherever the
    ''' delegate is used.
    ''' </summary>
    Public Delegate Sub DescripciónCompletedEventHandler(ByVal sender As Object, ByVal e As DescripciónCompletedEventArgs)

    Public Partial Class DescripciónCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' Failed calls throw here, with the original exception as the InnerException of
                ' the TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' EjecutaSQL completion handler; its reply is read as a String.
    ''' </summary>
    Public Delegate Sub EjecutaSQLCompletedEventHandler(ByVal sender As Object, ByVal e As EjecutaSQLCompletedEventArgs)

    Public Partial Class EjecutaSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Declared Partial, so another file can add members to the class without touching this
        ''' one.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaSQL completion handler. Its args have the same constructor and Result behaviour as
    ''' the others here.
    ''' </summary>
    Public Delegate Sub RegresaSQLCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaSQLCompletedEventArgs)

    Public Partial Class RegresaSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' The state check runs before the array is touched, so a cancelled call never
                ' reaches results(0).
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' EditaPedido completion handler; its reply is the first output, cast to String.
    ''' </summary>
    Public Delegate Sub EditaPedidoCompletedEventHandler(ByVal sender As Object, ByVal e As EditaPedidoCompletedEventArgs)

    Public Partial Class EditaPedidoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RecibePedidoRef completion handler. Its Result throws on error or cancellation.
    ''' </summary>
    Public Delegate Sub RecibePedidoRefCompletedEventHandler(ByVal sender As Object, ByVal e As RecibePedidoRefCompletedEventArgs)

    Public Partial Class RecibePedidoRefCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RecibePedidoFolio completion handler. userState passes through the base constructor
    ''' unchanged.
    ''' </summary>
    Public Delegate Sub RecibePedidoFolioCompletedEventHandler(ByVal sender As Object, ByVal e As RecibePedidoFolioCompletedEventArgs)

    Public Partial Class RecibePedidoFolioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RecibeZalnovik completion handler; the caller's userState identifies which call completed.
    ''' </summary>
    Public Delegate Sub RecibeZalnovikCompletedEventHandler(ByVal sender As Object, ByVal e As RecibeZalnovikCompletedEventArgs)

    Public Partial Class RecibeZalnovikCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaZalnovik completion handler. Result is a String from results(0).
    ''' </summary>
    Public Delegate Sub RegresaZalnovikCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaZalnovikCompletedEventArgs)

    Public Partial Class RegresaZalnovikCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RegresaSQLZalnovik completion handler. Of the fifteen handler types here, each one pairs
    ''' with its own args class of the same shape.
    ''' </summary>
    Public Delegate Sub RegresaSQLZalnovikCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaSQLZalnovikCompletedEventArgs)

    Public Partial Class RegresaSQLZalnovikCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
