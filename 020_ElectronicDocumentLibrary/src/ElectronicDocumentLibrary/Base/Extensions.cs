using System;

namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Encadena los pasos con que cada clase se arma al crearse: aplica la acción al objeto y lo devuelve.
    /// </summary>
    public static class Extensions
    {
        public static T Set<T>(this T item, Action<T> action)
        {
            action(item);
            return item;
        }
    }
}

namespace ElectronicDocumentLibrary.Base.XmlParser
{
    // Los archivos que leen y escriben los nodos nombran este espacio; lo que usan de él está arriba, en Base.
}
