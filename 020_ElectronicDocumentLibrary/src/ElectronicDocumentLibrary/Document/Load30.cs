/*
 * Loads version 3 documents by reusing Load20 and changing only the namespace it reads and the
 * data-document type it creates.
 */
namespace ElectronicDocumentLibrary.Document
{
    internal class Load30 : Load20
    {
        /// <summary>
        /// Instancia el castor correspondiente
        /// </summary>
        /// <returns>Instancia creada</returns>
        protected override DataDocument10 CreateDataDocument()
        {
            return DataDocument30.NewEntity();
        }


        private Load30()
        {
            // The base constructor has already set the version 2 namespace; this overwrites it.
            URI = "http://www.sat.gob.mx/cfd/3";
        }


        public new static Load30 NewEntity()
        {
            var internalInformation = new Load30();
            return internalInformation;
        }
    }
}
