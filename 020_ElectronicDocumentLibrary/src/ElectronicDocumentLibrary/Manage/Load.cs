/*
 * Holds the options and certificate used when loading documents. The Certificate setter disposes
 * any previous certificate before storing the new value, so the Load object owns whatever it is
 * given. AssignCertificate and UnAssignCertificate both go through that setter; the latter
 * disposes the current certificate and leaves null.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Certificate;

namespace ElectronicDocumentLibrary.Manage
{
    public class Load
    {
        private ElectronicCertificate internalCertificate;

        public LoadOptions Options { get; set; }
        public ElectronicCertificate Certificate
        {
            get { return internalCertificate; }
            set
            {
                ClearCertificate();
                internalCertificate = value;
            }
        }


        public void AssignCertificate(ElectronicCertificate certificate)
        {
            Certificate = certificate;
        }

        public void UnAssignCertificate()
        {
            Certificate = null;
        }

        private void ClearCertificate()
        {
            if(internalCertificate == null)
            {
                return;
            }

            internalCertificate.Dispose();
            internalCertificate = null;
        }


        private Load()
        {
            Certificate = null;
            // By default every one of the eight listed validation and certificate options is
            // switched on; callers turn some off by changing Options.
            Options = LoadOptions.ValidateWithSchema
                | LoadOptions.ValidateInformation
                | LoadOptions.ValidateWithFoliosAutorizados
                | LoadOptions.ValidateSignature
                | LoadOptions.ValidateCertificateWithCA
                | LoadOptions.ValidateCertificateWithCRL
                | LoadOptions.ValidateCertificateSubject
                | LoadOptions.AddCertificateToCEL;
        }

        public static Load NewEntity()
        {
            return new Load();
        }
    }
}
