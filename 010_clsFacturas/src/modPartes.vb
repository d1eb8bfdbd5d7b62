''' <summary>
''' Reaches classes of parts that the part cannot reference when it is built (for 010: stamping 003, receivables 008,
''' customers 005, products 011, POS 012, warehouse 013, receivables reports 016): the class is made late-bound
''' from the part's assembly beside the program, as 008 reaches 003 (the 003 <-> 008 cycle). 006, 011, 012, 013 and
''' 018 build this same file, linked.
''' </summary>
Module modPartes
    ''' <summary>Makes an object of the class named "Ensamblado.Clase" from the assembly "Ensamblado".</summary>
    Public Function Tardio(ByVal Clase As String) As Object
        Return Activator.CreateInstance(TipoTardio(Clase))
    End Function

    ''' <summary>The value named Valor of the enumeration "Ensamblado.Clase+Enumeracion", in any case, as VB binds names.</summary>
    Public Function TardioEnum(ByVal Enumeracion As String, ByVal Valor As String) As Object
        Return [Enum].Parse(TipoTardio(Enumeracion), Valor, True)
    End Function

    Private Function TipoTardio(ByVal Nombre As String) As Type
        Return Reflection.Assembly.Load(Nombre.Substring(0, Nombre.IndexOf("."))).GetType(Nombre, True)
    End Function
End Module
