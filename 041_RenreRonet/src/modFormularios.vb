''' <summary>
''' The steps of the first-run wizard, one instance each, so a step can hide itself and show the
''' next, and the last step (frmConfCloud) can close them all. A step that was closed is made anew
''' the next time the wizard reaches it.
''' </summary>
Module modFormularios
    Private mConfInve, mConfCosto, mConfPOS, mConfCxC, mConfCxP, mConfCFDI, mConfTicket, mConfCaja As Form

    Private Function Paso(Of T As {Form, New})(ByRef Forma As Form) As T
        If Forma Is Nothing OrElse Forma.IsDisposed Then Forma = New T
        Return Forma
    End Function

    Public ReadOnly Property ConfInve As frmConfInve
        Get
            Return Paso(Of frmConfInve)(mConfInve)
        End Get
    End Property

    Public ReadOnly Property ConfCosto As frmConfCosto
        Get
            Return Paso(Of frmConfCosto)(mConfCosto)
        End Get
    End Property

    Public ReadOnly Property ConfPOS As frmConfPOS
        Get
            Return Paso(Of frmConfPOS)(mConfPOS)
        End Get
    End Property

    Public ReadOnly Property ConfCxC As frmConfCxC
        Get
            Return Paso(Of frmConfCxC)(mConfCxC)
        End Get
    End Property

    Public ReadOnly Property ConfCxP As frmConfCxP
        Get
            Return Paso(Of frmConfCxP)(mConfCxP)
        End Get
    End Property

    Public ReadOnly Property ConfCFDI As frmGenerales33
        Get
            If mConfCFDI Is Nothing OrElse mConfCFDI.IsDisposed Then mConfCFDI = New frmGenerales33 With {.Inicial = True}
            Return mConfCFDI
        End Get
    End Property

    Public ReadOnly Property ConfTicket As frmConfTicket
        Get
            Return Paso(Of frmConfTicket)(mConfTicket)
        End Get
    End Property

    Public ReadOnly Property ConfCaja As frmConfCaja
        Get
            Return Paso(Of frmConfCaja)(mConfCaja)
        End Get
    End Property
End Module
