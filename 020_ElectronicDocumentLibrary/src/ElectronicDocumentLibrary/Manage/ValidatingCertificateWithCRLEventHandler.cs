/*
 * Handler type for events that carry ValidatingCertificateWithCRLEventArgs.
 */
namespace ElectronicDocumentLibrary.Manage
{
    public delegate void ValidatingCertificateWithCRLEventHandler(object sender, ValidatingCertificateWithCRLEventArgs e);
}
