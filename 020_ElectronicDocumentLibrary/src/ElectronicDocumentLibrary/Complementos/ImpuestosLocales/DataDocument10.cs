/*
 * Provides three fillers for the local-taxes complement. One adds the root's version and totals.
 * The other two add tax, rate and amount for a withholding or a transfer. Each call clears the
 * shared list first, so whatever one filler added must be used before the next filler runs.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.ImpuestosLocales;

namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
{
    public static class DataDocument10
    {
        public static void ImpuestosLocales(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();

            // The order is version, then total withheld, then total transferred.
            fieldList.Add(data.Version);
            fieldList.Add(data.TotalRetenciones);
            fieldList.Add(data.TotalTraslados);
        }

        public static void Retencion(List<FieldBase> fieldList, Retencion retencion)
        {
            fieldList.Clear();

            // Withholdings and transfers add the same three fields in the same order.
            fieldList.Add(retencion.Impuesto);
            fieldList.Add(retencion.Tasa);
            fieldList.Add(retencion.Importe);
        }

        public static void Traslado(List<FieldBase> fieldList, Traslado traslado)
        {
            fieldList.Clear();

            fieldList.Add(traslado.Impuesto);
            fieldList.Add(traslado.Tasa);
            fieldList.Add(traslado.Importe);
        }
    }
}
