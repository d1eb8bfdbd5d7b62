using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Base para las entidades dentro del CFD, tienen en común un RFC, Nombre y Domicilio
    /// </summary>
    public class Socio : ObjectBase
    {
        /// <summary>
        /// Obtiene el RFC de un Socio
        /// </summary>
        public FieldString RFC { get; private set; }

        /// <summary>
        /// Obtiene el nombre de un socio
        /// </summary>
        public FieldString Nombre { get; private set; }

        /// <summary>
        /// Obtiene el objeto de tipo <see cref="ElectronicDocumentLibrary.Document.Domicilio"/>
        /// </summary>
        public Domicilio Domicilio { get; protected set; }

        /// <summary>
        /// Registers the children used by IsAssigned, Clear and SetNameSpace; fields not listed
        /// here are ignored by all three.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(RFC);
            ObjectList.Add(Nombre);
            ObjectList.Add(Domicilio);
        }
        protected Socio()
        {
            RFC = FieldString.NewEntity("rfc");
            Nombre = FieldString.NewEntity("nombre");
            // Emisor's constructor replaces this default Domicilio with DomicilioFiscal.
            Domicilio = Domicilio.NewEntity("Domicilio", "");
        }

        public static Socio NewEntity(string tagName, string nameSpace)
        {
            Socio socio = new Socio();
            socio.TagNameField = tagName;
            // SetNameSpace runs before AddToCleanList, so at this point it reaches only this
            // object and none of its children.
            socio.SetNameSpace(nameSpace);
            socio.AddToCleanList();
            socio.Clear();
            return socio;
        }
    }
}
