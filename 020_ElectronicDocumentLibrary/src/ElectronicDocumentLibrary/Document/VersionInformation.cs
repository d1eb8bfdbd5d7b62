using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Representa la información de todos los documentos propios y complementos.
    /// </summary>
    internal class VersionInformation
    {
        /// <summary>
        /// Obtiene la información de la versión del documento CFD.
        /// </summary>
        public int CFD { get; private set; }

        /// <summary>
        /// Obtiene o establece la colección de complementos.
        /// </summary>
        public List<ComplementoInformation> Complementos { get; set; }

        /// <summary>
        /// Eliminar la información de versiones.
        /// </summary>
        public void Clear()
        {
            // Only the count of Complementos changes; the list instance itself is kept.
            this.CFD = 0;
            this.Complementos.Clear();
        }

        /// <summary>
        /// Establecer la versión del documento.
        /// </summary>
        /// <param name="cfdVersion">Versión del documento.</param>
        /// <param name="errorText">Texto de error de la función.</param>
        /// <returns>Si la asignación de datos fue correcto regresa verdadero; falso en caso contrario.</returns>
        public bool SetData(int cfdVersion, ref string errorText)
        {
            // Clearing first means a rejected version leaves CFD at 0 and no complements.
            Clear();

            errorText = string.Empty;

            // Only versions 10, 20 and 30 are accepted.
            if(cfdVersion != 30 && cfdVersion != 20 && cfdVersion != 10)
            {
                errorText = "La versión del documento no es válida.";
                return false;
            }

            this.CFD = cfdVersion;

            return true;
        }
        
        #region Constructor
        private VersionInformation()
        {
            this.CFD = 0;
            this.Complementos = new List<ComplementoInformation>();
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="VersionInformation"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="VersionInformation"/>.</returns>
        public static VersionInformation NewEntity()
        {
            return new VersionInformation();
        }
        #endregion
    }    
}
