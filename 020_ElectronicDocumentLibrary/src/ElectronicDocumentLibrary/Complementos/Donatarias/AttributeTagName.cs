using System;

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en el complemento Donatarias
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Versión del complemento Donatarias
        /// </summary>
        public const string Version = "version";
        /// <summary>
        /// Número de autorización de la donataria
        /// </summary>
        public const string NumeroAutorizacion = "noAutorizacion";
        /// <summary>
        /// Fecha de autorización de la donataria
        /// </summary>
        public const string FechaAutorizacion = "fechaAutorizacion";
        /// <summary>
        /// Leyenda de la donataria
        /// </summary>
        public const string Leyenda = "leyenda";
    }
}
