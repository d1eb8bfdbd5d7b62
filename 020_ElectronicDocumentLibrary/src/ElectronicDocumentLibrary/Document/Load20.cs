using System.Xml;
using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;


namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Loader for version 2.0 documents, reading elements in the cfd/2 namespace set in the
    /// constructor.
    /// </summary>
    internal class Load20 : Load10
    {
        /// <summary>
        /// Carga los datos de los Impuestos
        /// </summary>
        /// <param name="impuestos">Impuestos</param>
        /// <param name="parent">xpath con el contenido de los impuestos</param>
        protected override void LoadImpuestos(Impuestos impuestos, XPathNavigator parent)
        {
            // The field list is filled with the tax fields first, so LoadData knows which
            // attributes to read into this object.
            DataDocument10.Impuestos(FieldList, impuestos);
            LoadData(parent);
        }


        /// <summary>
        /// Carga los datos de la información aduanera
        /// </summary>
        /// <param name="informacionAduanera">Información aduanera</param>
        /// <param name="parent">xpath con el contenido de la información aduanera</param>
        protected override void LoadInformacionAduanera(InformacionAduanera informacionAduanera, XPathNodeIterator parent)
        {
            // With no matching nodes the collection is left untouched rather than resized to zero.
            if(parent.Count <= 0)
            {
                return;
            }

            // Slots are created up front so each index is valid before its data is read.
            informacionAduanera.AddRange(parent.Count);

            for (int i = 0; i < parent.Count; i++)
            {
                // An XPath iterator starts before its first node, so MoveNext must come before
                // Current.
                parent.MoveNext();

                DataDocumentBase.InformacionAduanera(FieldList, informacionAduanera[i]);
                LoadData(parent.Current);
            }
        }


        /// <summary>
        /// Carga los datos de la parte
        /// </summary>
        /// <param name="parent">xpath con el contenido de la parte</param>
        protected override void LoadPartes(Concepto concepto, XPathNodeIterator parent)
        {
            if(parent.Count <= 0)
            {
                return;
            }

            concepto.Partes.AddRange(parent.Count);

            for(int i = 0; i < parent.Count; i++)
            {
                parent.MoveNext();

                XPathNavigator item = parent.Current;

                DataDocument10.Parte(FieldList, concepto.Partes[i]);
                LoadData(item);

                // Customs entries are looked up as children of each part in the same namespace as
                // the document.
                XPathNodeIterator informacionAduaneraItem = item.SelectChildren("InformacionAduanera", URI);

                if(informacionAduaneraItem.Count <= 0)
                {
                    continue;
                }

                // Each part gets its own customs list sized to its own children count.
                concepto.Partes[i].InformacionAduanera.AddRange(informacionAduaneraItem.Count);

                for(int j = 0; j < informacionAduaneraItem.Count; j++)
                {
                    informacionAduaneraItem.MoveNext();

                    DataDocumentBase.InformacionAduanera(FieldList, concepto.Partes[i].InformacionAduanera[j]);
                    LoadData(informacionAduaneraItem.Current);
                }
            }
        }


        /// <summary>
        /// Instancia el castor correspondiente
        /// </summary>
        /// <returns>Instancia creada</returns>
        protected override DataDocument10 CreateDataDocument()
        {
            // Version 2.0 documents are read into the 2.0 data model.
            return DataDocument20.NewEntity();
        }


        /// <summary>
        /// Carga los datos de los complementos
        /// </summary>
        /// <param name="parent">Xml que contiene los complementos</param>
        /// <param name="complementos">Complementos</param>
        /// <param name="errorText">Mensaje que indicará si se acepta o no el schema</param>
        /// <returns>True si es exitósa la carga, False si no lo fué</returns>
        protected override bool LoadComplementos(XmlNode parent, ComplementoList complementos, ref string errorText)
        {
            // Add-ons are loaded by the shared handler; its result and error text pass straight
            // through.
            return InternalComplementoBussines.Load(parent, complementos, ref errorText);
        }


        protected Load20()
        {
            // Every child lookup in this loader uses this namespace, so it has to match the
            // document version.
            URI = "http://www.sat.gob.mx/cfd/2";
        }


        public new static Load20 NewEntity()
        {
            var internalInformation = new Load20();
            return internalInformation;
        }
    }
}
