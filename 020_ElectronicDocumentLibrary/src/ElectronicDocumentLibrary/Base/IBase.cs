namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Interfaz que deben cumplir los complementos que se pueden incluir en un comprobante.
    /// </summary>
    public interface IBase : IRandomData
    {
        /// <summary>
        /// Limpia la información del complemento.
        /// </summary>
        void Clear();

        /// <summary>
        /// Indica si contiene información.
        /// </summary>
        bool IsAssigned { get; }

        /// <summary>
        /// Asigna un espacio de nombres.
        /// </summary>
        /// <param name="nameSpace"></param>
        void SetNameSpace(string nameSpace);
    }
}
