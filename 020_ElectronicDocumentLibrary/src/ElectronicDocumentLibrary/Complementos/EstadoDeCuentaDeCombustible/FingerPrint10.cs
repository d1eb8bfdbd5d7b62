/*
 * Builds the field list of a fuel account statement in a fixed order for the base class's Execute.
 * Get stores the data and Calculate adds the header fields, then each concepto followed by its
 * traslados. Get's finally block then clears the list and drops the stored data.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;
using System.Collections.Generic;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    public class FingerPrint10 : FingerPrintComplementoBase
    {
        /// <summary>
        /// Set only while Get runs; Calculate dereferences it, so it depends on Get having set it.
        /// </summary>
        private Data internalData;

        public string Get(Data data)
        {
            internalData = data;

            try
            {
                return Execute();
            }
            finally
            {
                // Runs even when Execute throws, so the next call starts with an empty list and no
                // reference to the old data remains.
                FieldList.Clear();
                internalData = null;
            }
        }

        protected override void Calculate()
        {
            EstadoCuentaCombustible();
            // The header comes first, then the nested loops. For example, one concepto with two
            // traslados adds 4 + 9 + 2×3 = 19 fields, and the order of the Add calls fixes the
            // order of FieldList.
            for (var i = 0; i < internalData.Conceptos.Count; i++)
            {
                Concepto(internalData.Conceptos[i]);
                for (var j = 0; j < internalData.Conceptos[i].Traslados.Count; j++)
                {
                    Traslado(internalData.Conceptos[i].Traslados[j]);
                }
            }
        }

        private void Traslado(Traslado traslado)
        {
            FieldList.Add(traslado.Tipo);
            FieldList.Add(traslado.Tasa);
            FieldList.Add(traslado.Importe);
        }

        private void Concepto(Concepto concepto)
        {
            FieldList.Add(concepto.Identificador);
            FieldList.Add(concepto.Fecha);
            FieldList.Add(concepto.RFC);
            FieldList.Add(concepto.ClaveEstacion);
            FieldList.Add(concepto.Cantidad);
            FieldList.Add(concepto.NombreCombustible);
            FieldList.Add(concepto.FolioOperacion);
            FieldList.Add(concepto.ValorUnitario);
            FieldList.Add(concepto.Importe);
        }

        private void EstadoCuentaCombustible()
        {
            FieldList.Add(internalData.TipoOperacion);
            FieldList.Add(internalData.NumeroCuenta);
            FieldList.Add(internalData.SubTotal);
            FieldList.Add(internalData.Total);
        }

        protected FingerPrint10()
        {
            // 30 is only the starting capacity; the list grows past it when there are more
            // conceptos.
            FieldList = new List<FieldBase>(30);
            internalData = null;
        }

        public static FingerPrint10 NewEntity()
        {
            var response = new FingerPrint10();

            return response;
        }
    }
}
