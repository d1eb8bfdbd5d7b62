namespace ElectronicDocumentLibrary.Manage
{
    /// <summary>
    /// Clase base para las listas de certificados
    /// </summary>
    public abstract class ListBase
    {
        /// <summary>
        /// Created once in the constructor and never reassigned, so FileName always reads and
        /// writes the same FileProperty instance.
        /// </summary>
        protected readonly FileProperty FileProperty; //Atributos para el archivo

        /// <summary>
        /// Eliminar todos los documentos
        /// </summary>
        public abstract void Clear();

        /// <summary>
        /// Cargar un archivo
        /// </summary>
        /// <returns>Si el archivo es cargado regresa true</returns>
        protected abstract bool LoadFile();

        /// <summary>
        /// Obtiene o establece el nombre(con path) del archivo
        /// </summary>
        public string FileName
        {
            get { return FileProperty.FileName; }
            set { FileProperty.FileName = value; }
        }

        protected ListBase()
        {
            // Created here so derived classes can use FileName from their own constructors onward.
            FileProperty = FileProperty.NewEntity();
        }
    }
}
