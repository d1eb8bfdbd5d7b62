namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Clase que se encarga de obtener o asignar los datos de un campo
    /// </summary>
    public abstract class FieldBase : IBase, IRandomData
    {
        //Indica si tiene un valor asignado
        public bool IsAssigned { get; protected set; }

        

        public void SetNameSpace(string nameSpace)
        {
        }

        /// <summary>
        /// Limpia el contenido del campo
        /// </summary>
        public virtual void Clear()
        {
            // Only the flag is reset here; subclasses reset their own value.
            IsAssigned = false;
        }

        /// <summary>
        /// Obtiene la cadena a incorporar en el xml
        /// </summary>
        /// <returns>Cadena convertida a XML</returns>
        public virtual string AsXML()
        {
            // By default the XML text is the same as the plain string; string fields normalize
            // whitespace.
            return AsString();
        }

        /// <summary>
        /// Convierte a cadena el contenido del campo
        /// </summary>
        /// <returns>Cadena de salida</returns>
        public abstract string AsString();
        /// <summary>
        /// Establece el tag de la etiqueta
        /// </summary>
        public string TagName { get; protected set; }


        /// <summary>
        /// Asigna a la instancia un dato aleatorio
        /// </summary>
        public abstract void FillWithRandomData();

        /// <summary>
        /// Asigna un valor a la instancia
        /// </summary>
        /// <param name="value">Valor a asignar</param>
        public abstract void SetData(string value);

        protected FieldBase()
        {
        }
    }
}
