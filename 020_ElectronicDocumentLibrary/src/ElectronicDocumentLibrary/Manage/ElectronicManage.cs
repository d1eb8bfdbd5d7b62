using ElectronicDocumentLibrary.Certificate;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Manage
{
    /// <summary>
    /// This is the complete library to work with the type of documents electronics.
    /// </summary>
    public class ElectronicManage
    {
        /// <summary>
        /// Create a class save to save into a XML file the document electronic.
        /// </summary>
        public Save Save { get; private set; }

        /// <summary>
        /// Create a class load to load the document electronic.
        /// </summary>
        public Load Load { get; private set; }

        /// <summary>
        /// Create a class certificate authority list configured to the information of the docuemnt electronic could be using.
        /// </summary>
        public CertificateAuthorityList CertificateAuthorityList { get; private set; }

        /// <summary>
        /// Create a class electronic certoficate list configured to the information of the docuemnt electronic could be using.
        /// </summary>
        public ElectronicCertificateList ElectronicCertificateList { get; private set; }

        /// <summary>
        /// Create a class certificate revocation list configured to the information of the docuemnt electronic could be using.
        /// </summary>
        public CertificateRevocationList CertificateRevocationList { get; private set; }

        /// <summary>
        /// Create a class folio autorizado list configured to the information of the docuemnt electronic could be using.
        /// </summary>
        public FolioAutorizadoList FolioAutorizadoList { get; private set; }

        /// <summary>
        /// Create a class schema configured to the information of the docuemnt electronic could be using.
        /// </summary>
        public Schema Schema { get; private set; }

        //STATIC

        /// <summary>
        /// Get the class version.
        /// </summary>
        public static string ClassVersion()
        {
            // Returns the version reported by ElectronicDocument, so the two values always match.
            return ElectronicDocument.LibraryVersion();
        }

        /// <summary>
        /// Create a new instance of the class electronic manage.
        /// </summary>
        private ElectronicManage()
        {
            // Each member is created once here and exposed only through private setters, so
            // callers share these instances for the life of the object.
            Save = Save.NewEntity();
            Load = Load.NewEntity();

            CertificateAuthorityList = CertificateAuthorityList.NewEntity();
            ElectronicCertificateList = ElectronicCertificateList.NewEntity();
            // A new revocation list has no file set; until one is assigned, IsValid depends on the
            // OnValidating handler.
            CertificateRevocationList = CertificateRevocationList.NewEntity();
            FolioAutorizadoList = FolioAutorizadoList.NewEntity();
            Schema = Schema.NewEntity();
        }

        /// <summary>
        /// Create a new instance of the class electronic manage.
        /// </summary>
        public static ElectronicManage NewEntity()
        {
            // The private constructor makes this factory the only way to get an instance from
            // outside the class.
            return new ElectronicManage();
        }
    }//ElectronicManage
}
