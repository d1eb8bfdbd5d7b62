using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
    /// <summary>
    /// Representa la colección de datos para validar, leer y grabar un documento.
    /// </summary>
    public static class DataDocument10
    {
        /// <summary>
        /// Carga la información hacia un documento XML mediante la lista de campos.
        /// </summary>
        /// <param name="fieldList">Lista de campos de documento.</param>
        /// <param name="data">Información del documento.</param>
        public static void PrestadoresServiciosCFD(List<FieldBase> fieldList, Data data)
        {
            // The list is rebuilt on each call; the order added here is the order in which the
            // fields are processed.
            fieldList.Clear();

            fieldList.Add(data.Nombre);
            fieldList.Add(data.RFC);
            fieldList.Add(data.NumeroCertificado);
            fieldList.Add(data.FechaAutorizacion);
            fieldList.Add(data.NumeroAutorizacion);
            fieldList.Add(data.Sello);
        }
    }
}
