Namespace My
    ' The order service proxy this part shares with 012 (012_clsPOS/src/ws/wsPedidosOff.vb) reads its address
    ' under 012's setting name; here it is this part's own setting for the same service.
    Partial Friend NotInheritable Class MySettings
        Public ReadOnly Property clsPOS_ws_wsDaemon() As String
            Get
                Return clsFacturas_wsPedidosOff_wsPedidosOff
            End Get
        End Property
    End Class
End Namespace
