/*
 * Fills a Data object from the EstadoDeCuentaBancario node under a given XPath parent, including
 * its normal and fiscal movements. For each node, a DataDocument10 call first pairs FieldList with
 * the target object, and then LoadData reads that node. The target is held in internalData only
 * for the duration of one Load call. The finally block resets internalData and FieldList, so the
 * loader can be reused. A missing root or a missing Movimientos node counts as success, with the
 * data left cleared or partly filled.
 */
using System.Collections.Generic;
using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Una carga de datos para un documento electrónico.
    /// </summary>    
    public class Load10 : LoadBase
    {
        private Data internalData;

        /// <summary>
        /// Carga los valores de un archivo electrónico en memoria.
        /// </summary>
        /// <param name="parent">Apuntador a memoria que contiene el documento electrónico.</param>
        /// <param name="data">Espacio disponible para la carga de los datos.</param>
        public bool Load(XPathNavigator parent, Data data)
        {
            var result = false;
            // The target is cleared up front, so a document without the complement still yields an
            // empty Data rather than leftover values.
            internalData = data;
            internalData.Clear();
            try
            {
                var iterator = parent.SelectChildren("EstadoDeCuentaBancario", URI);
                // No matching child means the complement is absent; this returns true, and the
                // finally block still runs.
                if (iterator.Count == 0)
                {
                    return true;
                }

                //Buscamos los datos del nodo raliz
                iterator.MoveNext();

                // Only the first EstadoDeCuentaBancario child is read; further siblings are
                // ignored.
                DataDocument10.EstadoDeCuentaBancario(FieldList, internalData);
                LoadData(iterator.Current);

                //Buscamos los movimientos
                iterator = iterator.Current.SelectChildren("Movimientos", URI);
                // Without a Movimientos node the header stays loaded and the call still succeeds.
                if (iterator.Count == 0)
                {
                    return true;
                }
                iterator.MoveNext();

                XPathNavigator movimientosList = iterator.Current;

                //Buscamos los movimientos normales
                iterator = movimientosList.SelectChildren("MovimientoECB", URI);
                var localCount = iterator.Count;
                if (localCount > 0)
                {
                    // The list is grown to the node count before the loop, so index i matches the
                    // i-th node. For example, three MovimientoECB nodes give AddRange(3), then
                    // items 0, 1 and 2, each paired before MoveNext advances the iterator onto its
                    // node.
                    internalData.Movimientos.Normales.AddRange(localCount);
                    for (int i = 0; i < localCount; i++)
                    {
                        DataDocument10.MovimientoNormal(FieldList, internalData.Movimientos.Normales[i]);
                        iterator.MoveNext();
                        LoadData(iterator.Current);
                    }
                }

                //Buscamos los movimientos fiscales
                iterator = movimientosList.SelectChildren("MovimientoECBFiscal", URI);
                localCount = iterator.Count;
                if (localCount > 0)
                {
                    internalData.Movimientos.Fiscales.AddRange(localCount);
                    for (int i = 0; i < localCount; i++)
                    {
                        DataDocument10.MovimientoFiscal(FieldList, internalData.Movimientos.Fiscales[i]);
                        iterator.MoveNext();
                        LoadData(iterator.Current);
                    }
                }
                // True is reached only when every step completes; an exception propagates to the
                // caller after the finally block runs.
                result = true;
            }
            finally
            {
                // Clearing here means no loaded object or field binding outlives the call, whether
                // Load returns or throws.
                internalData = null;
                FieldList.Clear();
            }
            return result;
        }

        private Load10()
        {
            FieldList = new List<FieldBase>();
            internalData = null;
        }

        public static Load10 NewEntity()
        {
            var localInstance = new Load10();
            return localInstance;
        }
    }//Load10
}
