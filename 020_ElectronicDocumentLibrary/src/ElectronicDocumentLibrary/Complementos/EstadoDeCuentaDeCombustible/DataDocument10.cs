/*
 * Static helpers that fill a caller-owned field list for the fuel account statement complement,
 * from its header, one fuel concept or one transferred tax. Each call clears the list first, then
 * adds the node's own fields in a fixed order, which is the order a caller walking the list sees.
 */
#region using directives

using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;

#endregion

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    public static class DataDocument10
    {
        public static void EstadoCuentaCombustible(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.TipoOperacion);
            fieldList.Add(data.NumeroCuenta);
            fieldList.Add(data.SubTotal);
            fieldList.Add(data.Total);
        }

        /// <summary>
        /// Nine fields go in, from Identificador to Importe; Cantidad comes before
        /// NombreCombustible.
        /// </summary>
        public static void Concepto(List<FieldBase> fieldList, Concepto concepto)
        {
            fieldList.Clear();
            fieldList.Add(concepto.Identificador);
            fieldList.Add(concepto.Fecha);
            fieldList.Add(concepto.RFC);
            fieldList.Add(concepto.ClaveEstacion);
            fieldList.Add(concepto.Cantidad);
            fieldList.Add(concepto.NombreCombustible);
            fieldList.Add(concepto.FolioOperacion);
            fieldList.Add(concepto.ValorUnitario);
            fieldList.Add(concepto.Importe);
        }

        /// <summary>
        /// The order is Tipo, Tasa, Importe.
        /// </summary>
        public static void Traslado(List<FieldBase> fieldList, Traslado traslado)
        {
            fieldList.Clear();
            fieldList.Add(traslado.Tipo);
            fieldList.Add(traslado.Tasa);
            fieldList.Add(traslado.Importe);
        }
    }
}
