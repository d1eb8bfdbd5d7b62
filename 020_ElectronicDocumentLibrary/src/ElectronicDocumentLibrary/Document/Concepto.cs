/*
 * A concepto is a Partida plus a property account and a list of parts, registered after the
 * Partida members so the clean list holds all nine.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class Concepto : Partida
    {
        protected override void AddToCleanList()
        {
            base.AddToCleanList();
            ObjectList.Add(CuentaPredial);
            ObjectList.Add(Partes);
        }

        private Concepto()
        {
            CuentaPredial = Document.CuentaPredial.NewEntity("CuentaPredial", "");
            Partes = Document.Partes.NewEntity("Parte", "");
        }

        public static Concepto NewEntity(string tagName, string nameSpace)
        {
            var value = new Concepto
            {
                TagNameField = tagName
            };
            // All members exist at this point because both constructors have run. Registration
            // then comes before SetNameSpace and Clear, the order every element factory here
            // follows.
            value.AddToCleanList();
            value.SetNameSpace(nameSpace);
            value.Clear();
            return value;
        }

        /// <summary>
        /// Cuenta Predial
        /// </summary>
        public CuentaPredial CuentaPredial { get; private set; }

        /// <summary>
        /// Partes
        /// </summary>
        public Partes Partes { get; private set; }
    }
}
