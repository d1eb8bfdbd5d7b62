''' <summary>
''' Names the POS forms use for access ids and settings: the access ids they pass to Acceso.Acceso
''' (655 orders look-up, 662 Y cut, 1102 customer edit) and a Conf.ini default.
''' </summary>
Public Module modAccesosPOS

    Public Enum IDAcceso
        PedidosC = 655
        CorteY = 662
    End Enum

    Public Enum Modulos
        actualizacionCliente = 1102
    End Enum

    ''' <summary>Default of Conf.ini [BASCULA] ETIQUETABASCULA (the scale prints labels).</summary>
    Public GloEtiquetaBascula As Boolean = False

End Module
