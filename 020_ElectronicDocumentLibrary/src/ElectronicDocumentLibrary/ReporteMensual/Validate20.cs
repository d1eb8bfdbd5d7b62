namespace ElectronicDocumentLibrary.ReporteMensual
{
    internal class Validate20 : Validate10
    {
        #region Constructor

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="Validate20"/>.
        /// </summary>
        protected Validate20()
        {

        }
        #endregion

        public static Validate20 NewEntity()
        {
            return new Validate20();
        }
    }
}
