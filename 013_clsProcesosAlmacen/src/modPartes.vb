''' <summary>
''' Reaches the products part (011 clsInventario), which references this part for its smart filter, so it can't be
''' referenced back: the class is made late-bound from the part's assembly beside the program, as 010 does.
''' </summary>
Module modPartes
    ''' <summary>Makes an object of the class named "Ensamblado.Clase" from the assembly "Ensamblado".</summary>
    Public Function Tardio(ByVal Clase As String) As Object
        Return Activator.CreateInstance(Reflection.Assembly.Load(Clase.Substring(0, Clase.IndexOf("."))).GetType(Clase, True))
    End Function
End Module
