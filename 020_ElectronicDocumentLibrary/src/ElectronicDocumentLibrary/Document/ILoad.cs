/*
 * Contract for filling a Data object from a file or a stream; the bool result reports success and
 * errorText carries the failure text.
 */
using ElectronicDocumentLibrary.Complementos;
using System.IO;

namespace ElectronicDocumentLibrary.Document
{
    public interface ILoad
    {
        bool LoadFromFile(string fileName, ref Data data, ComplementoBussines complementoBussines, ref string errorText);
        bool LoadFromStream(Stream stream, ref Data data, ComplementoBussines complementoBussines, ref string errorText);
    }
}
