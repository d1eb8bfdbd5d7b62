namespace ElectronicDocumentLibrary.ReporteMensual
{
    internal class Validate10
    {
        /// <summary>
        /// Accepts every document and always leaves errorText as it was.
        /// </summary>
        public bool Execute(Data data, ref string errorText)
        {
            return true;
        }

        #region Constructor

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="Validate10"/>.
        /// </summary>
        protected Validate10()
        {

        }
        #endregion

        public static Validate10 NewEntity()
        {
            return new Validate10();
        }
    }
}
