/*
 * Fills a field list with the donation complement's four fields in a fixed order.
 */
using System;
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    public static class DataDocument10
    {
        #region ***Methods***

        public static void Donatarias(List<FieldBase> fieldList, Data data)
        {
            // Clearing first means the list ends up holding only these fields, whatever it held
            // before.
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.NumeroAutorizacion);
            fieldList.Add(data.LeyendaAutorizacion);
            fieldList.Add(data.FechaAutorizacion);
        }

        #endregion
    }
}
