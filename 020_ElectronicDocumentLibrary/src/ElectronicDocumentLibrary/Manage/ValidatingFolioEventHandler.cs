/*
 * Handler type for events that carry ValidatingFolioEventArgs.
 */
namespace ElectronicDocumentLibrary.Manage
{
    public delegate void ValidatingFolioEventHandler(object sender, ValidatingFolioEventArgs e);
}
