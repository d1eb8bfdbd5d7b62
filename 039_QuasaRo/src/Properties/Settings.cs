namespace QuasaRo.Properties
{
    using System.Configuration;

    /// <summary>
    /// Settings of the library: the address of the stamping service (WsTimbrado), read from the
    /// appSettings key QuasaRo_WebServicesTimbradoCfdi_WsTimbrado of the program's .config, with
    /// this machine as the default.
    /// </summary>
    internal sealed class Settings
    {
        private static readonly Settings defaultInstance = new Settings();

        public static Settings Default => defaultInstance;

        public string QuasaRo_WebServicesTimbradoCfdi_WsTimbrado =>
            ConfigurationManager.AppSettings["QuasaRo_WebServicesTimbradoCfdi_WsTimbrado"] ?? "http://127.0.0.1:8733/WsTimbrado.asmx";
    }
}
