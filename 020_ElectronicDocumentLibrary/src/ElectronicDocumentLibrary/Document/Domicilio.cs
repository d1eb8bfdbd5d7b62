using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Entidad genérica de Socio
    /// </summary>
    public class Domicilio : ObjectBase
    {
        /// <summary>
        /// Obtiene la propiedad Calle
        /// </summary>
        public FieldString Calle { get; private set; }

        /// <summary>
        /// Obtiene la propiedad NumeroExterior
        /// </summary>
        public FieldString NumeroExterior { get; private set; }

        /// <summary>
        /// Obtiene la propiedad NumeroInterior
        /// </summary>
        public FieldString NumeroInterior { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Colonia
        /// </summary>
        public FieldString Colonia { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Localidad
        /// </summary>
        public FieldString Localidad { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Referencia
        /// </summary>
        public FieldString Referencia { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Municipio
        /// </summary>
        public FieldString Municipio { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Estado
        /// </summary>
        public FieldString Estado { get; private set; }

        /// <summary>
        /// Obtiene la propiedad Pais
        /// </summary>
        public FieldString Pais { get; private set; }

        /// <summary>
        /// Obtiene la propiedad CodigoPostal
        /// </summary>
        public FieldString CodigoPostal { get; private set; }

        /// <summary>
        /// The order of this list sets the order of Clear and FillWithRandomData; fields missing
        /// from it are not cleared and do not count toward IsAssigned.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Calle);
            ObjectList.Add(NumeroExterior);
            ObjectList.Add(NumeroInterior);
            ObjectList.Add(Colonia);
            ObjectList.Add(Localidad);
            ObjectList.Add(Referencia);
            ObjectList.Add(Municipio);
            ObjectList.Add(Estado);
            ObjectList.Add(Pais);
            ObjectList.Add(CodigoPostal);
        }

        protected Domicilio()
        {
            // The strings are the XML attribute names written for each field, so they must match
            // the schema spelling exactly.
            Calle = FieldString.NewEntity("calle");
            NumeroExterior = FieldString.NewEntity("noExterior");
            NumeroInterior = FieldString.NewEntity("noInterior");
            Colonia = FieldString.NewEntity("colonia");
            Localidad = FieldString.NewEntity("localidad");
            Referencia = FieldString.NewEntity("referencia");
            Municipio = FieldString.NewEntity("municipio");
            Estado = FieldString.NewEntity("estado");
            Pais = FieldString.NewEntity("pais");
            CodigoPostal = FieldString.NewEntity("codigoPostal");
        }

        public static Domicilio NewEntity(string tagName, string nameSpace)
        {
            // The NewEntity sequence is tag name, namespace, registration and then Clear, so every
            // field starts unassigned.
            Domicilio socio = new Domicilio();
            socio.TagNameField = tagName;
            socio.SetNameSpace(nameSpace);
            socio.AddToCleanList();
            socio.Clear();
            return socio;
        }
    }
}
