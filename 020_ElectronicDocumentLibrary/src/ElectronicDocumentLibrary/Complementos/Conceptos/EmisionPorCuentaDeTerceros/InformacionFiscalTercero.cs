/*
 * Extends Domicilio with three nested parts: InformacionAduanera, Partes and CuentaPredial.
 * NewEntity builds these children and registers them after the inherited members. It then applies
 * the caller's namespace and clears every value before returning the instance.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
    public class InformacionFiscalTercero : Domicilio
    {
        public Importacion InformacionAduanera { get; private set; }
        public Partes Partes { get; private set; }
        public CuentaPredial CuentaPredial { get; private set; }

        protected override void AddToCleanList()
        {
            // The base registration runs first, so the inherited members sit ahead of the three
            // nested parts in ObjectList.
            base.AddToCleanList();
            ObjectList.Add(InformacionAduanera);
            ObjectList.Add(Partes);
            ObjectList.Add(CuentaPredial);
        }

        private InformacionFiscalTercero()
        {
            // The children carry a fixed terceros: prefix, whatever nameSpace is passed to
            // NewEntity.
            InformacionAduanera = Importacion.NewEntity("InformacionAduanera", "terceros:");
            Partes = Partes.NewEntity("Parte", "terceros:");
            CuentaPredial = CuentaPredial.NewEntity("CuentaPredial", "terceros:");
        }

        public static InformacionFiscalTercero NewEntity(string tagName, string nameSpace)
        {
            var localEntity = new InformacionFiscalTercero { TagNameField = tagName };
            localEntity.AddToCleanList();
            localEntity.SetNameSpace(nameSpace);
            localEntity.Clear();
            return localEntity;
        }
    }//InformacionFiscalTercero
}
