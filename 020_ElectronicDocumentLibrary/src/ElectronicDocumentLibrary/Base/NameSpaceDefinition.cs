namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Holds the namespace prefix, its URI and the schemaLocation text written to the XML.
    /// </summary>
    public class NameSpaceDefinition
    {
        /// <summary>
        /// Obtiene el nombre del prefijo - Se carga en el constructor
        /// </summary>
        public FieldString NameSpace { get; private set; }
        /// <summary>
        /// Asigna el valor del prefijo - Se carga en el constructor
        /// </summary>
        public FieldString NameSpaceValue { get; private set; }
        /// <summary>
        /// Obtiene o asigna el valor de ubicación del prefijo - Se carga en el constructor
        /// </summary>
        public FieldString SchemaLocation { get; private set; }


        /// <summary>
        /// Limpia el contenido de la definición
        /// </summary>
        public void Clear()
        {
            NameSpace.Clear();
            NameSpaceValue.Clear();
            SchemaLocation.Clear();
        }


        private NameSpaceDefinition()
        {
            NameSpace = FieldString.NewEntity(string.Empty);
            NameSpaceValue = FieldString.NewEntity(string.Empty);
            // Only the schema location has a tag name; it is written as the xsi:schemaLocation
            // attribute.
            SchemaLocation = FieldString.NewEntity("xsi:schemaLocation");
        }


        public static NameSpaceDefinition NewEntity()
        {
            var internalEntity = new NameSpaceDefinition();
            // Starts cleared, so all three values read as empty and unassigned.
            internalEntity.Clear();

            return internalEntity;
        }
    }
}
