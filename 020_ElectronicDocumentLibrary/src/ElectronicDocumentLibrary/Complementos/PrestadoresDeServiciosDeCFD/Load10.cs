/*
 * Reads the PrestadoresDeServiciosDeCFD complement from XML into a data object. Load clears the
 * data and looks for that child element in the psgecfd namespace. If it finds one, it fills
 * FieldList with the target fields and lets LoadData copy the matching attributes into them.
 */
using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
    public class Load10 : LoadBase
    {
        #region ***Private Fields***

        private Data internalData;

        #endregion

        #region ***Methods***

        public bool Load(XPathNavigator parent, Data data)
        {
            internalData = data;
            // The data is cleared before the search, so when no matching child exists it comes
            // back empty and the method still returns true.
            internalData.Clear();

            try
            {
                var node = parent.SelectChildren("PrestadoresDeServiciosDeCFD", "http://www.sat.gob.mx/psgecfd");
                if (node.Count == 0)
                    return true;
                // SelectChildren returns an iterator that starts before the first node, so
                // MoveNext is needed before Current. Only the first match is read.
                node.MoveNext();
                DataDocument10.PrestadoresServiciosCFD(FieldList, internalData);
                LoadData(node.Current);
                return true;
            }
            finally
            {
                // Both are reset in finally, so the instance keeps no reference to the data and
                // starts the next Load with an empty list.
                internalData = null;
                FieldList.Clear();
            }
        }

        #endregion

        #region ***Constructors***

        private Load10()
        {
            FieldList = new System.Collections.Generic.List<FieldBase>(5);
            internalData = null;
        }

        #endregion

        #region ***Factories***

        public static Load10 NewEntity()
        {
            var result = new Load10();
            return result;
        }

        #endregion
    }
}
