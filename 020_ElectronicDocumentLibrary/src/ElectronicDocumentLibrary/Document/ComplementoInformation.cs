using System;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Representa la información de un complemento: tipo y versión. 
    /// </summary>
    internal class ComplementoInformation
    {
        /// <summary>
        /// Obtiene la versión del complemento.
        /// </summary>
        public int Version { get; private set; }

        /// <summary>
        /// Obtiene el tipo del complemento.
        /// </summary>
        public ComplementoType Type { get; private set; }

        #region Constructor
        /// <summary>
        /// Defaults are replaced by NewEntity immediately; Divisas is only the initial enum value.
        /// </summary>
        private ComplementoInformation()
        {
            this.Version = 0;
            this.Type = ComplementoType.Divisas;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="ComplementoInformation"/>.
        /// </summary>
        /// <param name="version">Versión del complemento.</param>
        /// <param name="complementoType">Tipo del complemento.</param>
        /// <returns>Una nueva instancia de la clase <see cref="ComplementoInformation"/>.</returns>
        public static ComplementoInformation NewEntity(int version, ComplementoType complementoType)
        {
            ComplementoInformation e = new ComplementoInformation() { Version = version, Type = complementoType };

            return e;
        }
        #endregion
    }
}
