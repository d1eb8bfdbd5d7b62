Namespace Global.clsMensaje
    ''' <summary>
    ''' What the purchase reports take by the name clsMensaje.Module1: the message box as
    ''' Module1.Mensaje.Mensaje(...) and today's date as Module1.DameFecha(). It stays inside this
    ''' part, so no other part importing clsMensaje sees a second Mensaje.
    ''' </summary>
    Friend Module Module1
        Public Mensaje As New clsMensaje

        Public Function DameFecha() As Date
            Return Date.Today
        End Function
    End Module
End Namespace
