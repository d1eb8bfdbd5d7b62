using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Entidad especificada para el emisor
    /// </summary>
    public class Emisor : Socio
    {
        /// <summary>
        /// Obtiene el Domicilio específico para expedir el comprobante
        /// Domicilio para expedir comprobante opcional
        /// </summary>
        public Domicilio ExpedidoEn { get; private set; }

        protected override void AddToCleanList()
        {
            base.AddToCleanList();
            // ExpedidoEn is registered after the base members, so it also counts toward IsAssigned
            // and is cleared along with them.
            ObjectList.Add(ExpedidoEn);
        }
        private Emisor()
        {
            // Replaces the base Domicilio so the issuer's address is written under the
            // DomicilioFiscal tag.
            Domicilio = Domicilio.NewEntity("DomicilioFiscal", "");
            ExpedidoEn = Domicilio.NewEntity("ExpedidoEn", "");
        }

        public new static Emisor NewEntity(string tagName, string nameSpace)
        {
            Emisor emisor = new Emisor();
            emisor.TagNameField = tagName;
            emisor.SetNameSpace(nameSpace);
            emisor.AddToCleanList();
            emisor.Clear();
            return emisor;
        }
    }
}
