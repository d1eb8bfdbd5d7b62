/*
 * Clears a caller-owned field list, then fills it with the donation complement's fields in the
 * order Version, NumeroAutorizacion, FechaAutorizacion, Leyenda.
 */
#region using directives

using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

#endregion

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    public static class DataDocument10
    {
        public static void Donatarias(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.NumeroAutorizacion);
            fieldList.Add(data.FechaAutorizacion);
            fieldList.Add(data.Leyenda);
        }
    }
}
