/*
 * Internal pass or fail check on a Data object, with failure text in errorText.
 */
namespace ElectronicDocumentLibrary.Document
{
    internal interface IValidate
    {
        bool Execute(Data data, ref string errorText);
    }
}
