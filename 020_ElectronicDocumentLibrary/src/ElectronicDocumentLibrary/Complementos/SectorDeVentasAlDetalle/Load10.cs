/*
 * Reads the retail-sector complement from an XPath node into a Data object. Load clears the target
 * first and looks for a detallista child in that complement's namespace. It then fills FieldList
 * through DataDocument10 and hands the first match to LoadData. The finally block drops the data
 * reference and empties the dictionary on every exit.
 */
using System.Collections.Generic;
using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    public class Load10 : LoadBase
    {
        private Data internalData;
        private readonly Dictionary<string, FieldBase> dictionaryField;

        public bool Load(XPathNavigator parent, Data data)
        {
            internalData = data;
            internalData.Clear();

            try
            {
                var detallistaItem = parent.SelectChildren("detallista", "http://www.sat.gob.mx/detallista");

                if (detallistaItem.Count == 0)
                {
                    // A document without the complement is not an error; the cleared Data is left
                    // as is and true is returned.
                    return true;
                }

                // The iterator starts before its first node, so MoveNext is needed; only the first
                // detallista element is read.
                detallistaItem.MoveNext();

                SectorDeVentasAlDetalle();
                LoadData(detallistaItem.Current);
                return true;
            }
            finally
            {
                internalData = null;
                dictionaryField.Clear();
            }
        }

        private void SectorDeVentasAlDetalle()
        {
            DataDocument10.SectorDeVentasAlDetalle(FieldList, internalData);
        }




        private Load10()
        {
            dictionaryField = new Dictionary<string, FieldBase>(5);
            FieldList = new List<FieldBase>(5);
            internalData = null;
        }


        public static Load10 NewEntity()
        {
            var internalConcept = new Load10();
            return internalConcept;
        }
    }
}
