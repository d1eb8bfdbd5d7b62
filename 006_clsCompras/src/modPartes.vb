''' <summary>
''' Reaches classes of parts that this part cannot reference when it is built (payables 009, products 011,
''' warehouse 013, suppliers 015, and the order and return screens of 007, which itself uses this part's
''' frmFormaPago): the class is made late-bound from the part's assembly beside the program, as
''' 010 does (010_clsFacturas/src/modPartes.vb).
''' </summary>
Module modPartes
    ''' <summary>Makes an object of the class named "Ensamblado.Clase" from the assembly "Ensamblado".</summary>
    Public Function Tardio(ByVal Clase As String) As Object
        Return Activator.CreateInstance(TipoTardio(Clase))
    End Function

    ''' <summary>The value named Valor of the enumeration "Ensamblado.Clase+Enumeracion".</summary>
    Public Function TardioEnum(ByVal Enumeracion As String, ByVal Valor As String) As Object
        Return [Enum].Parse(TipoTardio(Enumeracion), Valor)
    End Function

    Private Function TipoTardio(ByVal Nombre As String) As Type
        Return Reflection.Assembly.Load(Nombre.Substring(0, Nombre.IndexOf("."))).GetType(Nombre, True)
    End Function
End Module
