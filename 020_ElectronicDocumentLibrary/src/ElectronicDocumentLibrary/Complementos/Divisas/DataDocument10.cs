/*
 * Loads the shared field list with the currency complement's version and operation type, in that
 * order, discarding whatever it held before.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Divisas;

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    public static class DataDocument10
    {
        public static void Divisas(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.TipoOperacion);
        }
    }
}
