/*
 * Writes the third-party issuance complement as XML under a given root node. For each element,
 * Build loads the shared FieldList through a helper and then calls WriteData to emit it. Each load
 * must be written out before the next one, because all the helpers share that one list. The tree
 * is PorCuentadeTerceros, which holds InformacionFiscalTercero. That node holds one
 * InformacionAduanera, a Parte for every part with that part's own customs children, and
 * CuentaPredial. The finally block resets the data and the list, so the instance can be reused
 * after a failure.
 */
using System.Collections.Generic;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
    public class Save10 : SaveBase
    {
        #region Variables privadas

        private Data internalData;

        #endregion

        #region Métodos públicos

        public void Build(ref XmlNode root, ref Data data)
        {
            internalData = data;

            try
            {
                DataDocument.PorCuentaDeTerceros(FieldList, internalData);
                // The returned node becomes the parent of InformacionFiscalTercero.
                var porCuentaDeTerceros = WriteData(root, "PorCuentadeTerceros");

                DataDocumentBase.Domicilio(FieldList, internalData.InformacionFiscalTercero);
                var informacionFiscalTercero = WriteData(porCuentaDeTerceros, "InformacionFiscalTercero");

                DataDocumentBase.InformacionAduanera(FieldList, internalData.InformacionFiscalTercero.InformacionAduanera);
                // The returned node is not kept, since nothing is nested under this customs entry.
                WriteData(informacionFiscalTercero, "InformacionAduanera");

                for (int i = 0; i < internalData.InformacionFiscalTercero.Partes.Count; i++)
                {
					var parte = internalData.InformacionFiscalTercero.Partes[i];
					DataDocumentBase.Parte(FieldList, parte);
					// This part's node is kept as the parent for its own customs entries written
					// in the inner loop.
					var xmlNode = WriteData(informacionFiscalTercero, "Parte");

                    // A part with no customs entries gets a bare Parte element.
                    for (int j = 0; j < parte.InformacionAduanera.Count; j++)
                    {
                        DataDocumentBase.InformacionAduanera(FieldList, parte.InformacionAduanera[j]);
                        WriteData(xmlNode, "InformacionAduanera");
                    }
                }

                DataDocumentBase.CuentaPredial(FieldList, internalData.InformacionFiscalTercero.CuentaPredial);
                WriteData(informacionFiscalTercero, "CuentaPredial");
            }
            finally
            {
                internalData = null;
                FieldList.Clear();
            }
        }

        #endregion

        #region Constructor

        protected Save10()
        {
            FieldList = new List<FieldBase>(2);
        }
        #endregion

        #region Métodos estáticos

        public static Save10 NewEntity()
        {
            var self = new Save10();
            return self;
        }
        #endregion
    }
}
